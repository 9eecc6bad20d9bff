' Declares a delegate type for handlers that take a sender object and a
' loginCmsCompletedEventArgs.
Imports BusinessObjects.Enter.EG.BusinessObjects
Namespace Global.BusinessObjects.Wsaa

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub loginCmsCompletedEventHandler(ByVal sender As Object, ByVal e As loginCmsCompletedEventArgs)

End Namespace
