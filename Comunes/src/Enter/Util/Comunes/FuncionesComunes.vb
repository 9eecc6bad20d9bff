' Enumerations used across the program as numeric codes for states, document kinds, identity
' documents, profiles, price lists, accounting imputations, print back-ends and layouts, and
' journal-entry kinds. Every member has an explicit value, so reordering or inserting members
' never renumbers existing ones. Conversions to and from Short or Integer depend on those numbers,
' not on member order.
Namespace Enter.Util.Comunes
 
    Partial Public Class FuncionesComunes

        ''' <summary>
        ''' Backed by Short, with codes 1 to 8 and no zero member, so a default-initialised variable
        ''' holds 0, which has no name.
        ''' </summary>
        Public Enum eEstadosCheques As Short
            ecEn_Cartera = 1
            ecDepositado = 2
            ecEntregado = 3
            ecCanjeado = 4
            ecPropio_Emitido = 5
            ecRechazado = 6
            ecAnulado = 7
            ecCancelado = 8
        End Enum

        Public Enum EstadosTarjeta As Integer
            etCartera = 1
            etPresentado = 2
            etLiquidado = 3
            etEntregado = 4
        End Enum

        Public Enum eTipo As Short
            tcVentas = 1
            tcCompras = 2
            tcStock = 3
            tcCobros = 4
            tcPagos = 5
            tcInternos = 6
            tcRetencionesPagos = 7
            tcRetencionesCobros = 8
        End Enum

        Public Enum eIdentificadores As Integer
            idCUIT = 1
            idCUIL = 2
            idDNI = 3
            idLC = 4
            idLE = 5
        End Enum

        Public Enum ePerfiles As Integer
            tpVentas = 1
            tpCompras = 2
            tpNinguno = 3
            tpAmbos = 4
        End Enum

        ''' <summary>
        ''' Declared without an underlying type, so it is Integer-backed.
        ''' </summary>
        Public Enum eTiposChequeras
            tchManual = 1
            tchPreimpresa = 2
        End Enum

        ''' <summary>
        ''' Uses the same numbers 1–4 as ePerfiles with matching meanings by name, but the two are
        ''' distinct types with different backing types.
        ''' </summary>
        Public Enum eLibIVA As Short
            liVentas = 1
            liCompras = 2
            liNinguno = 3
            liTodos = 4
        End Enum

        Public Enum ePrecios As Short
            prPreventista = 1
            prCentral = 2
        End Enum

        Public Enum enTipoImagenes As Integer
            tiIconos_16 = 1
            tiIconos_32 = 2
            tiFotos = 3
        End Enum

        ''' <summary>
        ''' Codes run contiguously from 1 to 34, with no gaps or duplicates.
        ''' </summary>
        Public Enum eImputaciones As Integer
            iCompras = 1
            iIVA_Credito_Fiscal = 2
            iProveedores = 3
            iVentas = 4
            iIVA_Debito_Fiscal = 5
            iDeudores = 6
            iPercepciones_IVA = 7
            iDescuentos_Ventas = 8
            iCajas = 9
            iCheques_Cartera = 10
            iBancos = 11
            iPercepciones_IngBrutos = 12
            iRetenciones_IVA_Cobranza = 13
            iRetenciones_IngBrutos_Cobranza = 14
            iRetenciones_Ganancias_Cobranza = 15
            iRetenciones_IVA_Pagos = 16
            iRetenciones_IngBrutos_Pagos = 17
            iRetenciones_Ganancias_Pagos = 18
            iIngresos_Deducciones = 19
            iEgresos_Deducciones = 20
            iAnticipos_Proveedores = 21
            iAnticipos_Deudores = 22
            iIngresos_Deducciones2 = 23
            iEgresos_Deducciones2 = 24
            iDescuentos_Cobranzas = 25
            iTarjetas = 26
            iPresentacionTarjetas = 27
            iRetenciones_Municipal_Cobranza = 28
            iRetenciones_Municipal_Pagos = 29
            iRetenciones_Varias_Cobranza = 30
            iRetenciones_Varias_Pagos = 31
            iPercepciones_Ganancias = 32
            iPercepciones_Varias = 33
            iImpuestosInternos = 34
        End Enum

        Public Enum eAplica As Short
            apNormal = 1
            apNoAplicar = 2
            apTodos = 3
            apEntMercaderia = 4
        End Enum

        Public Enum eTipNum As Short
            tnIngresado = 1
            tnGenerador = 2
        End Enum

        ''' <summary>
        ''' Positive codes name a single account kind. ctTodos, ctDeudores and ctAcreedores are
        ''' negative, so a test such as value &gt; 0 separates single kinds from those three.
        ''' </summary>
        Public Enum eTipCue As Short
            ctClientes = 1
            ctProveedores = 2
            ctTitulares = 3
            ctEgresos_Varios = 4
            ctIngresos_Varios = 5
            ctTodos = -1
            ctDeudores = -2
            ctAcreedores = -3
        End Enum

        Public Enum eDetall As Short
            deConDetalle = 1
            deOpcional = 2
            deSinDetalle = 3
            deCargaComp = 4
        End Enum

        ''' <summary>
        ''' eForPag and eForPagos share fpContado = 1 and fpCtaCte = 2 but differ at 3 (fpTodas
        ''' versus fpFinanciacionPropia). A stored 3 therefore means something different depending
        ''' on which enum it is read as.
        ''' </summary>
        Public Enum eForPag As Short
            fpContado = 1
            fpCtaCte = 2
            fpTodas = 3
            fpNinguna = 4
        End Enum

        Public Enum eForPagos As Short
            fpContado = 1
            fpCtaCte = 2
            fpFinanciacionPropia = 3
        End Enum

        Public Enum enTipoImpresion As Integer
            tiFis_Hasar = 1
            tiMat_Escp2 = 2
            tiWindows = 3
        End Enum

        ''' <summary>
        ''' The numbers have gaps at 13, 17 and 18. Casting those values gives an unnamed enum
        ''' value, and [Enum].IsDefined returns False for them.
        ''' </summary>
        Public Enum enEstiloImpresion As Integer
            eiSJ = 1
            eiCRS = 2
            eiEnter = 3
            eiZallario = 4
            eiPotrerillo = 5
            eiACity = 6
            eiDobleA4 = 7
            eiFacuraA = 8
            eiFacturaB = 9
            eiBasalto = 10
            eiGalvotia = 11
            eiHuella = 12
            eiStandard14 = 14
            eiAtlas = 15
            eiAtlas2 = 16
            eiArtComp = 19
            eiHasar615 = 20
            eiVital = 21
            eiNorroza = 22
            eiEpsonFiscal = 23
            eiEpsonTicket = 24
        End Enum

        Public Enum eTipoAsientos As Integer
            taDiariosAutomaticos = 1
            taDiariosManuales = 2
            taInicioEjercicio = 3
            taCierreEjercicio = 4
        End Enum


    End Class


End Namespace
