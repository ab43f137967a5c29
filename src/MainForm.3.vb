Partial Public Class MainForm
    Inherits Form

#Region " Windows Form Designer generated code "

    Friend WithEvents FirstColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SecondColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonOne As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTwo As System.Windows.Forms.RadioButton
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents SettingsPanel As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents ValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Each get and set takes _syncRoot, so a single read or write is atomic. An increment such as
    ''' PrintedCount += 1 takes the lock twice, so concurrent increments can still lose counts.
    ''' </summary>
    Private Property PrintedCount() As Integer
        Get
            SyncLock _syncRoot
                Return _pageIndex
            End SyncLock
        End Get
        Set(ByVal Value As Integer)
            SyncLock _syncRoot
                _pageIndex = Value
            End SyncLock
        End Set
    End Property
    ''' <summary>
    ''' Shares _syncRoot with PrintedCount, so access to the two counters is serialized against each
    ''' other.
    ''' </summary>
    Private Property PendingCount() As Integer
        Get
            SyncLock _syncRoot
                Return _errorCount
            End SyncLock
        End Get
        Set(ByVal Value As Integer)
            SyncLock _syncRoot
                _errorCount = Value
            End SyncLock
        End Set
    End Property
#End Region

#Region " Form Events "

    ''' <summary>
    ''' There is no Handles clause, so this and the handlers below run only when attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub HandleLabelTypeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyPrinterOptions()
    End Sub

    Private Sub HandleCopiesChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ApplyPrinterOptions()
    End Sub

    Private Sub HandleRefreshView(ByVal sender As Object, ByVal e As System.EventArgs)
        ResetForm()
    End Sub

#End Region

End Class
