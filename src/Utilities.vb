Imports App.Holders

''' <summary>
''' Writes database and application events to the app log.
''' </summary>
Public Module EventLogger
    Public Sub LogEvent(ByVal Text As String)
        DesktopApplication.WriteLog("{0}", Text)
    End Sub
End Module

''' <summary>
''' The database calls the main window makes while it loads products and production status.
''' </summary>
Public Module DBUtils
    Public Function GetProductInfo(ByVal DB As DBManager) As List(Of DataTypes.ProductInfo)
        Return DB.GetProductList()
    End Function

    Public Function GetProductionStatus(ByVal DB As DBManager, ByVal LineNum As Integer, ByVal GTIN14 As String) As DataTypes.ProductionStatusInfo
        Return DB.LookupProductionStatus(LineNum, GTIN14)
    End Function

    Public Function CanStartProduction(ByVal Status As DataTypes.ProductionStatusInfo) As Boolean
        Return Status.IsOld
    End Function

    Public Sub UpdateProductionStatus(ByVal Status As DataTypes.ProductionStatusInfo)
        Status.ResetForNewRunDate()
    End Sub

    Public Function InsertProductionStatus(ByVal LineNum As Integer, ByVal Product As DataTypes.ProductInfo) As DataTypes.ProductionStatusInfo
        Return New DataTypes.ProductionStatusInfo(LineNum, Product)
    End Function

    Public Function IsConnected(ByVal DB As DBManager) As Boolean
        Return DB.IsOpen
    End Function

    Public Function GetCompanyInfo(ByVal DB As DBManager, ByVal ProductId As String) As DataTypes.CertOfCompInfo
        Return DB.GetCertOfCompInfo(ProductId)
    End Function
End Module

Public Module UserSettings
    Public Function GetProductionLocation() As Integer
        Return My.Settings.LineNum
    End Function
End Module

''' <summary>
''' Limits and checks for the values typed into the options dialog.
''' </summary>
Public Module FormatChecker
    ' Line number range.
    Public Const C_LINE_NUM_MIN As Integer = 0
    Public Const C_LINE_NUM_MAX As Integer = 99
    ' The one SAP port the dialog accepts.
    Public Const C_SAP_PORT As Integer = 8001
    Public Const C_ENABLED As Boolean = True
    Public Const C_DISABLED As Boolean = False

    ''' <summary>
    ''' True when the text is a number; otherwise shows the message and returns False.
    ''' </summary>
    Public Function IsNumericText(ByVal Text As String, ByVal Message As String) As Boolean
        If IsNumeric(Text) Then
            Return True
        End If
        MsgBox(Message, MsgBoxStyle.Exclamation)
        Return False
    End Function

    Public Function DefaultSapPortText() As String
        Return CStr(C_SAP_PORT)
    End Function

    Public Function SavedSapPortText() As String
        Return CStr(My.Settings.SAPAIIPort)
    End Function
End Module
