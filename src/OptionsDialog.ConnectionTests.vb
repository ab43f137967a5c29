' Checks a SQL Server connection string typed in the dialog by opening a connection, running a
' count query against the products table and closing it. The string is saved and a message box
' reports the outcome. A serial port picked in the combo box is tested through _printerControl,
' and the result is shown in two labels. A comparer orders strings with the same text before their
' first digit by the number that follows, and all other strings ordinally.
Imports System.Data.SqlClient

Partial Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Connection and serial port tests "

    ''' <summary>
    ''' _connectionString is updated only after open, query and close all succeed, so a failed test
    ''' keeps the previous value.
    ''' </summary>
    Private Sub TestConnection()
        Dim connectionString As String = Trim(ConnectionStringTextBox.Text)
        Try
            ' Using disposes the connection even when opening or the query throws.
            Using objConn As SqlConnection = dbConnect()
                dbOpen(objConn, connectionString)
                dbReadProducts(objConn)
                dbDisconnect(objConn)
            End Using
            _connectionString = connectionString
            MsgBox("Label Template list refreshed", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Refresh Label List")
        Catch ex1 As System.Data.SqlClient.SqlException
            MsgBox(ex1.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Switch Tracking Host")
        Catch ex2 As System.Exception
            MsgBox(ex2.Message, MsgBoxStyle.Exclamation, "Connect")
        End Try
    End Sub

    Private Function dbConnect() As SqlConnection
        Return New SqlConnection()
    End Function

    Private Sub dbOpen(ByVal objConn As SqlConnection, ByVal ConnectionString As String)
        objConn.ConnectionString = ConnectionString
        objConn.Open()
    End Sub

    Private Sub dbReadProducts(ByVal objConn As SqlConnection)
        ' The count is discarded; the query only proves that the login can reach the table.
        Using objCmd As New SqlCommand("SELECT COUNT(*) FROM RFID.tblProducts", objConn)
            objCmd.ExecuteScalar()
        End Using
    End Sub

    Private Sub dbDisconnect(ByVal objConn As SqlConnection)
        objConn.Close()
    End Sub

    Private Sub TestSerialPort()

        ' Both labels are cleared first so an earlier result is not left on screen; with no port
        ' selected they end up empty but visible.
        AppSerialTestResultLabel.Text = ""
        AppSerialTestResultLabel.ForeColor = SystemColors.ControlText
        AppSerialTestResultDataLabel.Text = ""

        If Not AppSerialPortsComboBox.SelectedItem Is Nothing Then

            Try
                Dim portName As String = Trim(CStr(AppSerialPortsComboBox.SelectedItem))
                Dim hostId As String = Nothing
                Dim hostStatus As String = Nothing

                ' hostId and hostStatus start as Nothing and are shown only when the test returns
                ' True.
                If _printerControl.TestCommPort(portName, hostId, hostStatus) Then
                    AppSerialTestResultLabel.Text = "Label Template ''{0}'' for host ''{1}''"
                    AppSerialTestResultLabel.ForeColor = SystemColors.ControlText
                    AppSerialTestResultDataLabel.Text = hostId & "uLabel v{0}" & hostStatus
                Else
                    AppSerialTestResultLabel.Text = "Label Template not found"
                    AppSerialTestResultLabel.ForeColor = Color.Red
                    AppSerialTestResultDataLabel.Text = ""
                End If

            Catch ex1 As System.Exception
                AppSerialTestResultLabel.Text = "Connect"
                AppSerialTestResultLabel.ForeColor = Color.Red
                AppSerialTestResultDataLabel.Text = ex1.Message
            End Try

        End If

        AppSerialTestResultLabel.Visible = True
        AppSerialTestResultDataLabel.Visible = True

    End Sub

#End Region

#Region " The stuff for the list box comparer "

#Region " List box comparer "

    Private NotInheritable Class NaturalOrderComparer
        Implements IComparer

        ''' <summary>
        ''' Non-string arguments always compare as equal (0).
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Static digits() As Char = {"0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c}
            Dim s1 As String
            Dim s2 As String
            Dim i1 As Integer
            Dim i2 As Integer

            s1 = TryCast(x, String)
            s2 = TryCast(y, String)
            If s1 IsNot Nothing Then
                If s2 IsNot Nothing Then
                    i1 = s1.IndexOfAny(digits)
                    i2 = s2.IndexOfAny(digits)
                    ' The numeric path needs a digit at the same index in both strings. For
                    ' example, "Item10" and "Item9" both have a digit at index 4 and share the
                    ' prefix "Item", so the result is 10 - 9 = 1 and "Item10" sorts after "Item9".
                    If (i1 < 0) = False And i1 = i2 Then
                        If s1.Substring(0, i1) = s2.Substring(0, i2) Then
                            ' Val reads the leading number of the rest and stops at the first
                            ' character it cannot parse.
                            Return CInt(Val(s1.Substring(i1)) - Val(s2.Substring(i2)))
                        End If
                    End If
                    Return String.CompareOrdinal(s1, s2)
                End If
            End If
            Return 0
        End Function
    End Class

#End Region

#End Region

End Class
