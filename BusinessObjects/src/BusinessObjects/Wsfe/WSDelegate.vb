' Declares six completion-handler delegate types, each taking the sender and the matching
' CompletedEventArgs class that is defined alongside the message types. A handler should check
' e.Error or e.Cancelled before reading e.Result, because Result rethrows a failure or a
' cancellation.
Imports BusinessObjects.Enter.EG.BusinessObjects
Namespace Global.BusinessObjects.Wsfe

    ''' <summary>
    ''' e.Result on FEAutRequestCompletedEventArgs gives an FEResponse, so a handler of this type
    ''' reads the header, the rows and RError from that one object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FEAutRequestCompletedEventHandler(ByVal sender As Object, ByVal e As FEAutRequestCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FEConsultaCAERequestCompletedEventHandler(ByVal sender As Object, ByVal e As FEConsultaCAERequestCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FEDummyCompletedEventHandler(ByVal sender As Object, ByVal e As FEDummyCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FERecuperaLastCMPRequestCompletedEventHandler(ByVal sender As Object, ByVal e As FERecuperaLastCMPRequestCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FERecuperaQTYRequestCompletedEventHandler(ByVal sender As Object, ByVal e As FERecuperaQTYRequestCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")> _
    Public Delegate Sub FEUltNroRequestCompletedEventHandler(ByVal sender As Object, ByVal e As FEUltNroRequestCompletedEventArgs)

End Namespace
