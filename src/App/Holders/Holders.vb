Imports System.ComponentModel
Imports System.Resources
Imports System.Text.RegularExpressions
Imports System.Threading
Imports RFID_Label_Generator

' Thin one-call holders that the forms and the label job call instead of the members themselves.
Namespace Global.App.Holders
Friend NotInheritable Class Holder030
    Public Shared Sub Invoke(ByVal ctl As Control, ByVal value As Boolean)
        ctl.Enabled = value
    End Sub
End Class

Friend NotInheritable Class Holder095
    Public Shared Sub Invoke(ByVal ctl As Control, ByVal value As Boolean)
        ctl.Visible = value
    End Sub
End Class

Friend NotInheritable Class SingletonHolder056
    Public Shared Sub Invoke(ByVal ctl As Control, ByVal text As String)
        ctl.Text = text
    End Sub
End Class

Friend NotInheritable Class SingletonHolder085
    Public Shared Sub Invoke(ByVal btn As ButtonBase, ByVal text As String)
        btn.Text = text
    End Sub
End Class

Friend NotInheritable Class InstanceHolder006
    Public Shared Sub Invoke(ByVal rad As RadioButton, ByVal value As Boolean)
        rad.Checked = value
    End Sub
End Class

Friend NotInheritable Class InstanceHolder090
    Public Shared Sub Invoke(ByVal bar As ProgressBar, ByVal value As Integer)
        bar.Value = value
    End Sub
End Class

Friend NotInheritable Class Holder023
    Public Shared Sub Invoke(ByVal lv As ListView, ByVal value As Boolean)
        lv.FullRowSelect = value
    End Sub
End Class

Friend NotInheritable Class SingletonHolder128
    Public Shared Sub Invoke(ByVal frm As Form, ByVal value As Boolean)
        frm.MaximizeBox = value
    End Sub
End Class

Friend NotInheritable Class InstanceHolder014
    Public Shared Sub Invoke(ByVal frm As Form, ByVal value As Boolean)
        frm.MinimizeBox = value
    End Sub
End Class

Friend NotInheritable Class InstanceHolder118
    ' The header panel's back colour.
    Public Shared Function Create() As Color
        Return Color.SteelBlue
    End Function
End Class

Friend NotInheritable Class Holder129
    ' The back colour of the Tx/Rx labels.
    Public Shared Function Create() As Color
        Return Color.White
    End Function
End Class

Friend NotInheritable Class SingletonHolder108
    ' The fore colour of warning texts.
    Public Shared Function Create() As Color
        Return Color.Red
    End Function
End Class

Friend NotInheritable Class FormButtonBinder
    Public Shared Sub Invoke(ByVal frm As Form, ByVal btn As IButtonControl)
        frm.CancelButton = btn
    End Sub
End Class

Friend NotInheritable Class Holder135
    Public Shared Function Invoke(ByVal lv As ListView) As Boolean
        Return lv.Enabled
    End Function
End Class

Friend NotInheritable Class InstanceHolder020
    Public Shared Function Invoke(ByVal lv As ListView) As ListView.SelectedIndexCollection
        Return lv.SelectedIndices
    End Function
End Class

Friend NotInheritable Class SingletonHolder127
    Public Shared Function Invoke(ByVal coll As ICollection) As Integer
        Return coll.Count
    End Function
End Class

Friend NotInheritable Class TextValueReader
    Public Shared Function Invoke(ByVal tb As Control) As String
        Return tb.Text
    End Function
End Class

Friend NotInheritable Class InstanceHolder021
    Public Shared Sub Invoke(ByVal bw As BackgroundWorker)
        bw.RunWorkerAsync()
    End Sub
End Class

Friend NotInheritable Class WorkerCancelProxy
    Public Shared Sub Invoke(ByVal bw As BackgroundWorker)
        bw.CancelAsync()
    End Sub
End Class

Friend NotInheritable Class WorkerProgressProxy
    Public Shared Sub Invoke(ByVal bw As BackgroundWorker, ByVal value As Boolean)
        bw.WorkerReportsProgress = value
    End Sub
End Class

Friend NotInheritable Class Holder053
    Public Shared Sub Invoke(ByVal bw As BackgroundWorker, ByVal value As Boolean)
        bw.WorkerSupportsCancellation = value
    End Sub
End Class

Friend NotInheritable Class CancellationProxy
    Public Shared Function Invoke(ByVal bw As BackgroundWorker) As Boolean
        Return bw.CancellationPending
    End Function
End Class

Friend NotInheritable Class ProgressReportProxy
    Public Shared Sub Invoke(ByVal bw As BackgroundWorker, ByVal percent As Integer)
        bw.ReportProgress(percent)
    End Sub
End Class

Friend NotInheritable Class Holder062
    Public Shared Sub Invoke(ByVal e As DoWorkEventArgs, ByVal value As Boolean)
        e.Cancel = value
    End Sub
End Class

Friend NotInheritable Class Holder058
    Public Shared Function Invoke(ByVal e As RunWorkerCompletedEventArgs) As Boolean
        Return e.Cancelled
    End Function
End Class

Friend NotInheritable Class Holder131
    Public Shared Sub InvokeStatic(ByVal milliseconds As Integer)
        Thread.Sleep(milliseconds)
    End Sub
End Class

Friend NotInheritable Class CurrentTimeProxy
    Public Shared Function InvokeStatic() As Date
        Return DateTime.Now
    End Function
End Class

Friend NotInheritable Class SingletonHolder027
    Public Shared Sub Invoke(ByVal tmr As System.Windows.Forms.Timer, ByVal value As Boolean)
        tmr.Enabled = value
    End Sub
End Class

Friend NotInheritable Class SingletonHolder010
    Public Shared Sub Invoke(ByVal tmr As System.Windows.Forms.Timer, ByVal interval As Integer)
        tmr.Interval = interval
    End Sub
End Class

Friend NotInheritable Class OptionsDialogFactory
    Public Shared Function Execute(ByVal pc As PrinterControl, ByVal viewOnly As Boolean) As OptionsDialog
        Return New OptionsDialog(pc, viewOnly)
    End Function
End Class

Friend NotInheritable Class DialogRunner
    Public Shared Function Invoke(ByVal dlg As Form) As DialogResult
        Return dlg.ShowDialog()
    End Function
End Class

Friend NotInheritable Class SingletonHolder115
    Public Shared Sub Invoke(ByVal dlg As Form)
        dlg.Dispose()
    End Sub
End Class

Friend NotInheritable Class MessageBoxProxy
    Public Shared Function InvokeStatic(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
        Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
    End Function
End Class

Friend NotInheritable Class InvokeChecker
    Public Shared Function Invoke(ByVal frm As Control) As Boolean
        Return frm.InvokeRequired
    End Function
End Class

Friend NotInheritable Class InstanceHolder100
    Public Shared Function Invoke(ByVal frm As Control, ByVal method As [Delegate], ByVal args() As Object) As IAsyncResult
        Return frm.BeginInvoke(method, args)
    End Function
End Class

Friend NotInheritable Class ExceptionMessage
    Public Shared Function Invoke(ByVal ex As Exception) As String
        Return ex.Message
    End Function
End Class

Friend NotInheritable Class TextEmptyCheck
    Public Shared Function Execute(ByVal text As String) As Boolean
        Return String.IsNullOrEmpty(text)
    End Function
End Class

Friend NotInheritable Class SingletonHolder119
    Public Shared Function Execute(ByVal text As String, ByVal pattern As String) As Boolean
        Return Regex.IsMatch(text, pattern)
    End Function
End Class

Friend NotInheritable Class SingletonHolder035
    Public Shared Function Execute(ByVal text As String) As Integer
        Return Integer.Parse(text)
    End Function
End Class

Friend NotInheritable Class IntegerParseProxy
    Public Shared Function Invoke(ByVal text As String) As Integer
        Return Integer.Parse(text)
    End Function
End Class

Friend NotInheritable Class NumberReader
    Public Shared Function Invoke(ByVal text As String) As Integer
        Return Integer.Parse(text)
    End Function
End Class

Friend NotInheritable Class SingletonHolder072
    ' The print buffer limit setting as text.
    Public Shared Function InvokeStatic() As String
        Return My.Settings.PrintBufferMax.ToString()
    End Function

    Public Shared Function Execute() As String
        Return InvokeStatic()
    End Function
End Class

Friend NotInheritable Class IntToStringProxy
    Public Shared Function InvokeStatic(ByVal value As Integer) As String
        Return value.ToString()
    End Function
End Class

Friend NotInheritable Class NumberFormatter
    Public Shared Function Execute(ByVal value As Integer) As String
        Return value.ToString()
    End Function
End Class

Friend NotInheritable Class Holder099
    Public Shared Function Invoke(ByVal value As Integer, ByVal format As String) As String
        Return value.ToString(format)
    End Function

    Public Shared Function Execute(ByVal value As Integer, ByVal format As String) As String
        Return value.ToString(format)
    End Function
End Class

Friend NotInheritable Class MessageFormatter2
    Public Shared Function InvokeStatic(ByVal first As String, ByVal second As String) As String
        Return String.Concat(first, second)
    End Function

    Public Shared Function Execute(ByVal first As String, ByVal second As String) As String
        Return String.Concat(first, second)
    End Function
End Class

Friend NotInheritable Class MessageFormatter
    Public Shared Function Invoke(ByVal first As String, ByVal second As String, ByVal third As String) As String
        Return String.Concat(first, second, third)
    End Function
End Class

Friend NotInheritable Class MessageFormatter4
    Public Shared Function Execute(ByVal first As String, ByVal second As String, ByVal third As String, ByVal fourth As String) As String
        Return String.Concat(first, second, third, fourth)
    End Function
End Class

Friend NotInheritable Class SingletonHolder052
    Public Shared Function InvokeStatic(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format)
    End Function
End Class

Friend NotInheritable Class SingletonHolder041
    Public Shared Function Invoke(ByVal value As Date) As Integer
        Return value.Year
    End Function
End Class

Friend NotInheritable Class InstanceHolder041
    Public Shared Function Invoke(ByVal value As Date) As Integer
        Return value.Month
    End Function
End Class

Friend NotInheritable Class Holder092
    Public Shared Function Invoke(ByVal value As Date) As Integer
        Return value.Day
    End Function
End Class

Friend NotInheritable Class GtinProxy
    Public Shared Function Invoke(ByVal text As String, ByVal companyPrefixLength As Integer, ByVal hasCheckDigit As Boolean) As GTIN
        Return New GTIN(text, companyPrefixLength, hasCheckDigit)
    End Function
End Class

Friend NotInheritable Class InstanceHolder074
    Public Shared Function Invoke(ByVal filterValue As Byte, ByVal gtinValue As GTIN, ByVal serialNumber As ULong) As SGTIN96
        Return New SGTIN96(filterValue, gtinValue, serialNumber)
    End Function
End Class

Friend NotInheritable Class Holder097
    Public Shared Function Invoke(ByVal first As Object, ByVal second As Object) As Boolean
        Return first Is second
    End Function
End Class

Friend NotInheritable Class ResourceManagerProxy
    Public Shared Function Invoke(ByVal baseName As String, ByVal asm As Reflection.Assembly) As ResourceManager
        Return New ResourceManager(baseName, asm)
    End Function
End Class

Friend NotInheritable Class InstanceHolder019
    Public Shared Function [Call](ByVal t As Type) As Reflection.Assembly
        Return t.Assembly
    End Function
End Class

Friend NotInheritable Class SingletonHolder026
    Public Shared Function Invoke(ByVal handle As RuntimeTypeHandle) As Type
        Return Type.GetTypeFromHandle(handle)
    End Function
End Class

Friend NotInheritable Class Holder055
    Public Shared Sub Invoke(ByVal pc As PrinterControl, ByVal labelFormat As String)
        pc.SendLabelFormat(labelFormat)
    End Sub
End Class

Friend NotInheritable Class InstanceHolder111
    Public Shared Sub Invoke(ByVal pc As PrinterControl, ByVal zpl As String)
        pc.SendZPLII(zpl)
    End Sub
End Class

Friend NotInheritable Class QueueCountProxy
    Public Shared Function Invoke(ByVal pc As PrinterControl) As Integer
        Return pc.QueueCount
    End Function
End Class

Friend NotInheritable Class PrinterStateReader
    Public Shared Function Invoke(ByVal pc As PrinterControl) As Boolean
        Return pc.IsConnected
    End Function
End Class

Friend NotInheritable Class SingletonHolder017
    Public Shared Function Execute() As String
        Return LabelCreator.GetPegDorbeviaLogoDGCmd()
    End Function
End Class

Friend NotInheritable Class Holder089
    Public Shared Sub Invoke(ByVal db As DBManager)
        db.OpenDatabase()
    End Sub
End Class

Friend NotInheritable Class Holder117
    Public Shared Function Invoke(ByVal db As DBManager) As Boolean
        Return db.IsOpen
    End Function
End Class

Friend NotInheritable Class StatusValueProxy
    Public Shared Function Invoke(ByVal ps As DataTypes.ProductionStatusInfo) As Integer
        Return ps.LineNum
    End Function
End Class

Friend NotInheritable Class InstanceHolder121
    Public Shared Function Invoke(ByVal ps As DataTypes.ProductionStatusInfo) As Date
        Return ps.RunDate
    End Function
End Class

Friend NotInheritable Class InstanceHolder091
    Public Shared Function Invoke(ByVal db As DBManager, ByVal prodDate As Date, ByVal prodLine As String, ByVal productId As String) As Boolean
        Return db.CertHistoryExists(prodDate, prodLine, productId)
    End Function
End Class

Friend NotInheritable Class CertificateRecordProxy
    Public Shared Function Invoke(ByVal db As DBManager, ByVal prodDate As Date, ByVal prodLine As String, ByVal productId As String, ByVal cert As DataTypes.CertOfCompInfo) As Boolean
        Return db.InsertCertHistory(prodDate, prodLine, productId, cert)
    End Function
End Class

Friend NotInheritable Class StatusUpdateProxy
    Public Shared Sub Invoke(ByVal db As DBManager, ByVal tag As SGTIN96, ByVal sensorId As String, ByVal readerId As String, ByVal obsId As String)
        db.LogTagActivity(tag, sensorId, readerId, obsId)
    End Sub
End Class

Friend NotInheritable Class LotRecordProxy
    Public Shared Sub Invoke(ByVal db As DBManager, ByVal tag As SGTIN96, ByVal readerId As String)
        db.UpdateTagStatus(tag, readerId)
    End Sub
End Class

Friend NotInheritable Class LabelFormatProxy
    Public Shared Function InvokeStatic(ByVal product As DataTypes.ProductInfo, ByVal dateCode As String, ByVal tag As SGTIN96) As String
        Return LabelCreator.BuildProductLabelFormat(product, dateCode, tag)
    End Function
End Class

Friend NotInheritable Class SingletonHolder141
    Public Shared Function InvokeStatic(ByVal product As DataTypes.ProductInfo, ByVal tag As SGTIN96, ByVal quantity As Integer) As String
        Return LabelCreator.BuildPalletLabelFormat(product, tag, quantity)
    End Function
End Class

Friend NotInheritable Class SingletonHolder074
    Public Shared Function InvokeStatic(ByVal product As DataTypes.ProductInfo, ByVal mfrDate As Date, ByVal tag As SGTIN96, ByVal cert As DataTypes.CertOfCompInfo) As String
        Return LabelCreator.BuildCertOfCompLabel(product, mfrDate, tag, cert)
    End Function
End Class
End Namespace
