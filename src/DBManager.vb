' Wraps one shared SQL Server connection that serves product lookups, production and shipping
' counts, tag status and activity logging, post and reply logging, and certificate of compliance
' records. One instance, reached through GetInstance, owns the connection. OpenDatabase must run
' before the other calls, and every use of that connection holds m_lock, so only one command or
' reader is active on it at a time. Most queries and writes go through ExecuteSqlScalar,
' ExecuteSqlNonQuery and AddParameters, which name parameters @p0, @p1 and so on by argument
' position. Errors are logged through EventLogger and turned into defaults (Nothing, 0, False or
' an empty list) rather than thrown, and several updates fall back to an insert when they did not
' change exactly one row.
Imports System.Data.SqlClient

Public Class DBManager
    ''' <summary>
    ''' OpenDatabase appends this to the configured connection string, setting a 3-second open
    ''' timeout for the shared connection only; the certificate methods use the setting unchanged.
    ''' </summary>
    Const sConnectTimeout As String = ";Connection Timeout=3"

    ''' <summary>
    ''' Guards m_sqlDBConn: every method that opens, closes, reads the state of or runs commands on
    ''' the shared connection holds this lock, and each reader is closed before the lock is
    ''' released, so the next caller can use the same connection.
    ''' </summary>
    Private m_lock As New Object
    ''' <summary>
    ''' Nothing until OpenDatabase succeeds, and set back to Nothing after a failed open or
    ''' CloseDatabase; commands attempted while it is Nothing throw inside their Try blocks, are
    ''' logged, and yield the method's default.
    ''' </summary>
    Private m_sqlDBConn As SqlConnection
    ''' <summary>
    ''' Created once when the class is first used; GetInstance returns this same object to every
    ''' caller, so all callers share one connection and one lock.
    ''' </summary>
    Private Shared m_Instance As New DBManager

    ''' <summary>
    ''' Protected keeps outside code from creating more instances, each with its own connection and
    ''' lock.
    ''' </summary>
    Protected Sub New()
        ' Hide default public constructor
    End Sub

    ''' <summary>
    ''' False before OpenDatabase, after CloseDatabase, and after a failed open, because each of
    ''' these leaves the field Nothing.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            SyncLock m_lock
                If m_sqlDBConn Is Nothing Then
                    Return False
                Else
                    Return m_sqlDBConn.State = ConnectionState.Open
                End If
            End SyncLock
        End Get
    End Property

    Public Shared Function GetInstance() As DBManager
        Return m_Instance
    End Function

    ''' <summary>
    ''' Replaces any existing connection with a new one. Example: a setting of "A=1;B=2;" is trimmed
    ''' to "A=1;B=2" and becomes "A=1;B=2;Connection Timeout=3"; the trim avoids a doubled ";;". If
    ''' the open fails, the error is logged and the field stays Nothing, so the caller sees no
    ''' exception and IsOpen reports False.
    ''' </summary>
    Public Sub OpenDatabase()
        SyncLock m_lock
            Dim sDBConnectionString As String = My.Settings.DBConnectionString
            ' Close any current open connection
            If m_sqlDBConn IsNot Nothing Then
                ' The old connection is closed under the lock, so no other command can be running
                ' on it at that moment.
                m_sqlDBConn.Close()
                m_sqlDBConn = Nothing
            End If
            sDBConnectionString = sDBConnectionString.TrimEnd(New Char() {";"c})
            sDBConnectionString = sDBConnectionString + sConnectTimeout
            Try
                ' Open a new connection
                m_sqlDBConn = New SqlConnection(sDBConnectionString)
                m_sqlDBConn.Open()
            Catch ex As Exception
                ' Ignore errors if any, and keep db state as opened/closed accordingly
                m_sqlDBConn = Nothing
                EventLogger.LogEvent("Error Opening DB: " & ex.Message)
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Does nothing when no connection exists; afterwards each query logs an error and returns its
    ''' default until OpenDatabase runs again.
    ''' </summary>
    Public Sub CloseDatabase()
        SyncLock m_lock
            ' Close any current open connection
            If m_sqlDBConn IsNot Nothing Then
                m_sqlDBConn.Close()
                m_sqlDBConn = Nothing
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns the product rows in whatever order the server sends them, and never returns Nothing.
    ''' Reading ends at the first row ParseProductInfo cannot convert, so only the rows before it
    ''' are returned; a failure before the read leaves the list empty. The lock is held for the
    ''' whole read because the open reader occupies the shared connection.
    ''' </summary>
    Public Function GetProductList() As List(Of DataTypes.ProductInfo)
        Dim ProdList As List(Of DataTypes.ProductInfo) = New List(Of DataTypes.ProductInfo)

        Try
            SyncLock m_lock
                Dim select_cmd As SqlCommand = m_sqlDBConn.CreateCommand
                select_cmd.CommandText = "SELECT GTIN14, ProductId, Description, InvertLabel, MaxPerPallet, RFIDEnabled FROM RFID.tblProducts"
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                Dim prod As DataTypes.ProductInfo
                Try
                    While dr.Read
                        prod = ParseProductInfo(dr)
                        If prod Is Nothing Then
                            Exit While
                        End If
                        ProdList.Add(prod)
                    End While
                Catch ex As Exception
                    EventLogger.LogEvent("DB Error GetProductList: " & ex.Message)
                Finally
                    ' Closed in Finally so the shared connection is free for the next command even
                    ' when reading throws.
                    dr.Close()
                End Try
            End SyncLock
        Catch ex As Exception
            EventLogger.LogEvent("DB Error GetProductList: " & ex.Message)
        End Try
        Return ProdList
    End Function

    Public Function LookupProduct(ByVal GTIN14 As String) As DataTypes.ProductInfo
        Dim prodinfo As DataTypes.ProductInfo = Nothing
        Try
            Dim lookup_cmd As String = "SELECT GTIN14, ProductId, Description, InvertLabel, MaxPerPallet, RFIDEnabled FROM RFID.tblProducts WHERE GTIN14=@p0"
            SyncLock m_lock
                Dim select_cmd As SqlCommand = m_sqlDBConn.CreateCommand
                select_cmd.CommandText = lookup_cmd
                AddParameters(select_cmd, GTIN14)
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                Try
                    If dr.Read Then
                        prodinfo = ParseProductInfo(dr)
                    End If
                Catch ex As Exception
                    EventLogger.LogEvent("DB Error LookupProduct: " & ex.Message)
                Finally
                    dr.Close()
                End Try
            End SyncLock
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProduct: " & ex.Message)
        End Try
        Return prodinfo
    End Function

    ' Getter routine to lookup Target, Max, RFID and shipping counts
    Public Function LookupProductionStatus(ByVal LineNum As Int32, ByVal GTIN14 As String) As DataTypes.ProductionStatusInfo
        ' Builds a status snapshot from five separate lookups. Each lookup has its own Try, so a
        ' failing query leaves only its own value at the default declared below. The method
        ' returns Nothing only when the product is unknown, and in that case no status query runs.
        Dim prodinfo As DataTypes.ProductInfo = LookupProduct(GTIN14)
        If prodinfo Is Nothing Then
            Return Nothing
        End If
        Dim ProdStatus As DataTypes.ProductionStatusInfo = Nothing

        ' For example, LineNum 3 gives "Line03New" and "Line03BELMEDEX". Target and max are read from
        ' the New row, and the RFID count from the BELMEDEX row.
        Dim NewLine As String = "Line" & LineNum.ToString("00") & "New"
        Dim BELMEDEXLine As String = "Line" & LineNum.ToString("00") & "BELMEDEX"
        ' ProductionDate stores the time of this call. Each query below passes a fresh
        ' Now.ToString(), formatted by the current culture, as its ProductionDate parameter.
        Dim ProductionDate As DateTime = Now
        Dim targetCount As Integer = 0
        ' Defaults for a lookup that finds no row or fails: 0 for the counts, Nothing for
        ' shipDate, and Integer.MaxValue for maxCount.
        Dim maxCount As Integer = Integer.MaxValue
        Dim rfidCount As Integer = 0
        Dim shipDate As String = Nothing
        Dim nextShipCount As Integer = 0

        Dim sDBCommand As String

        Try
            ' Lookup TargetCount
            sDBCommand = "SELECT TargetCount FROM RFID.tblProductionStatus WHERE ProductId=@p0 AND LineName=@p1 AND ProductionDate=@p2"
            ' ExecuteSqlScalar returns Nothing when there is no row or the query fails. A NULL
            ' column comes back as DBNull instead, so the CStr below throws, the outer Catch logs
            ' it, and targetCount stays 0.
            Dim buffer As Object = ExecuteSqlScalar(sDBCommand, GTIN14, NewLine, Now.ToString())
            If buffer IsNot Nothing Then
                Dim sBuffer As String = CStr(buffer)
                Try
                    ' Only the last four characters are parsed: "000120" gives "0120", which is
                    ' 120. A value shorter than four characters makes Substring throw, and a
                    ' non-numeric tail makes CInt throw; in both cases the inner Catch keeps the
                    ' default.
                    targetCount = CInt(sBuffer.Substring(sBuffer.Length - 4, 4))
                Catch
                    ' Keep the default count if the value cannot be parsed
                End Try
            Else
                targetCount = 0
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProductionStatus: " & ex.Message)
        End Try

        Try
            ' Lookup MaxCount
            sDBCommand = "SELECT MaxCount FROM RFID.tblProductionStatus WHERE ProductId=@p0 AND LineName=@p1 AND ProductionDate=@p2"
            Dim buffer As Object = ExecuteSqlScalar(sDBCommand, GTIN14, NewLine, Now.ToString())
            If buffer IsNot Nothing Then
                Dim sBuffer As String = CStr(buffer)
                Try
                    ' Uses the same last-four-character parse as TargetCount, so "009999" gives
                    ' 9999. A failed parse keeps Integer.MaxValue.
                    maxCount = CInt(sBuffer.Substring(sBuffer.Length - 4, 4))
                Catch
                    ' Keep the default count if the value cannot be parsed
                End Try
            Else
                maxCount = Integer.MaxValue
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProductionStatus: " & ex.Message)
        End Try

        Try
            ' Lookup RFCount
            sDBCommand = "SELECT RFIDCount FROM RFID.tblProductionStatus WHERE ProductId=@p0 AND LineName=@p1 AND ProductionDate=@p2"
            ' RFIDCount comes from the BELMEDEX row and is converted whole with CInt rather than
            ' by its last four characters; a NULL value makes CInt throw inside the inner Try,
            ' which keeps 0.
            Dim buffer As Object = ExecuteSqlScalar(sDBCommand, GTIN14, BELMEDEXLine, Now.ToString())
            If buffer IsNot Nothing Then
                Try
                    rfidCount = CInt(buffer)
                Catch
                    ' Keep the default count if the value cannot be parsed
                End Try
            Else
                rfidCount = 0
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProductionStatus: " & ex.Message)
        End Try

        Try
            ' Lookup ShipDate
            sDBCommand = "SELECT ShipDate FROM RFID.tblShippingStatus WHERE ProductId=@p0 AND LineName=@p1"
            ' ShipDate is matched on product and line name only, with no date condition, so the
            ' first row the server returns is used. A NULL ShipDate makes CStr throw; the error is
            ' logged and shipDate stays Nothing.
            Dim buffer As Object = ExecuteSqlScalar(sDBCommand, GTIN14, BELMEDEXLine)
            If buffer IsNot Nothing Then
                shipDate = CStr(buffer)
            Else
                shipDate = Nothing
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProductionStatus: " & ex.Message)
        End Try

        Try
            ' Lookup ShipCount
            sDBCommand = "SELECT NextShipCount FROM RFID.tblShippingStatus WHERE ProductId=@p0 AND ShipDate=@p1"
            ' Depends on the ShipDate lookup: if shipDate is Nothing, AddParameters sends it as
            ' DBNull. GTIN14 is again the value passed as ProductId.
            Dim buffer As Object = ExecuteSqlScalar(sDBCommand, GTIN14, shipDate)
            If buffer IsNot Nothing Then
                Try
                    nextShipCount = CInt(buffer)
                Catch
                    ' Keep the default count if the value cannot be parsed
                End Try
            Else
                nextShipCount = 0
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupProductionStatus: " & ex.Message)
        End Try

        ' Update ProductionStatus information and return it
        ProdStatus = New DataTypes.ProductionStatusInfo(LineNum, _
                                                        prodinfo, _
                                                        ProductionDate, _
                                                        targetCount, _
                                                        maxCount, _
                                                        rfidCount, _
                                                        shipDate, _
                                                        nextShipCount)
        Return ProdStatus
    End Function

    ''' <summary>
    ''' Reads NextShipCount from the first row for a numeric line id, which String.Format places
    ''' into the command text. Returns 0 when there is no row, when the value is NULL or cannot be
    ''' converted, or when the query fails.
    ''' </summary>
    Public Function LookupShippingStatus(ByVal LineNum As Int32) As Integer
        Dim ShipCount As Integer = 0
        Dim sDBCommand As String
        Try
            sDBCommand = String.Format("SELECT NextShipCount FROM RFID.tblShippingStatus WHERE LineId={0}", LineNum)
            SyncLock m_lock
                Dim select_cmd As SqlCommand = m_sqlDBConn.CreateCommand
                select_cmd.CommandText = sDBCommand
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                Try
                    If dr.Read Then
                        Try
                            ShipCount = CInt(dr("NextShipCount"))
                        Catch ex As Exception
                            EventLogger.LogEvent("DB Parse ShippingStatus error: " & ex.Message)
                        End Try
                    End If
                Catch ex As Exception
                    EventLogger.LogEvent("DB Parse ShippingStatus error: " & ex.Message)
                Finally
                    dr.Close()
                End Try
            End SyncLock
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupShippingStatus: " & ex.Message)
        End Try
        Return ShipCount
    End Function

    ''' <summary>
    ''' Updates the line's row, or inserts one. The UPDATE counts as done only when exactly one row
    ''' changed; zero rows, several rows or a failed command (ExecuteSqlNonQuery then returns 0) all
    ''' lead to the INSERT. Example: LineNum 2 and Count 15 give "SET NextShipCount=15,
    ''' UpdateTime='…' WHERE LineId=2", because {1} is used before {0}. UpdateTime is written as
    ''' culture-formatted text.
    ''' </summary>
    Public Sub UpdateShippingStatus(ByVal LineNum As Int32, ByVal Count As Int32)
        Dim CommandCompleted As Boolean = False
        Dim sResults As String
        Try
            sResults = String.Format("UPDATE RFID.tblShippingStatus SET NextShipCount={1}, UpdateTime='{2}' WHERE LineId={0}", LineNum, Count, DateTime.Now.ToString())
            CommandCompleted = Me.ExecuteSqlNonQuery(sResults) = 1
        Catch ex As Exception
            EventLogger.LogEvent("DB UpdateShippingStatus error: " & ex.Message)
        End Try
        If CommandCompleted = False Then
            Try
                ' The table has more columns than these four (product, line name, pallet, tag),
                ' so they are named; the others stay NULL.
                sResults = String.Format("INSERT INTO RFID.tblShippingStatus (LineId, ShipDate, NextShipCount, UpdateTime) VALUES ({0}, NULL, {1}, '{2}')", LineNum, Count, DateTime.Now.ToString())
                ' The insert's row count is not checked; a failure appears only in the log entry
                ' written by ExecuteSqlNonQuery.
                Me.ExecuteSqlNonQuery(sResults)
            Catch ex As Exception
                EventLogger.LogEvent("DB UpdateShippingStatus error: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends one activity row. The INSERT lists no columns, so the six values must follow the
    ''' table's column order: tag text, its GTIN text, SensorId, ReaderId, ObsId, and the current
    ''' time as culture-formatted text.
    ''' </summary>
    Public Sub LogTagActivity(ByVal SGTIN96Value As SGTIN96, ByVal SensorId As String, ByVal ReaderId As String, ByVal ObsId As String)
        Dim sResults As String
        Try
            sResults = "INSERT INTO RFID.tblTagActivity VALUES (@p0,@p1,@p2,@p3,@p4,@p5)"
            ExecuteSqlNonQuery(sResults, SGTIN96Value.ToString(), SGTIN96Value.GTINValue.ToString(), SensorId, ReaderId, ObsId, DateTime.Now.ToString())
        Catch ex As Exception
            EventLogger.LogEvent("DB Error logging tag activity: " & ex.Message)
        End Try
    End Sub

    Public Sub UpdateTagStatus(ByVal SGTIN96Value As SGTIN96, ByVal ReaderId As String)
        Dim CommandCompleted As Boolean = False
        Dim sResults As String
        Try
            sResults = "UPDATE RFID.tblTagStatus SET LastReaderId=@p1, UpdateTime=@p2 WHERE SGTIN96=@p0"
            CommandCompleted = Me.ExecuteSqlNonQuery(sResults, SGTIN96Value.ToString(), ReaderId, DateTime.Now.ToString()) = 1
        Catch ex As Exception
            EventLogger.LogEvent("DB UpdateTagStatus error: " & ex.Message)
        End Try
        ' Any result other than exactly one updated row, including a failed UPDATE that returns 0,
        ' leads to the insert attempt.
        If CommandCompleted = False Then
            Try
                sResults = "INSERT INTO RFID.tblTagStatus VALUES (@p0, @p1, @p2, NULL, @p3)"
                Me.ExecuteSqlNonQuery(sResults, SGTIN96Value.ToString(), SGTIN96Value.GTINValue.ToString(), ReaderId, DateTime.Now.ToString())
            Catch ex As Exception
                EventLogger.LogEvent("DB UpdateTagStatus error: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works like the two-argument overload but also stores PalletId. The insert's five values are
    ''' tag text, GTIN text, reader, PalletId and time, in that order.
    ''' </summary>
    Public Sub UpdateTagStatus(ByVal SGTIN96Value As SGTIN96, ByVal ReaderId As String, ByVal PalletId As String)
        Dim CommandCompleted As Boolean = False
        Dim sResults As String
        Try
            sResults = "UPDATE RFID.tblTagStatus SET LastReaderId=@p1, PalletId=@p2, UpdateTime=@p3 WHERE SGTIN96=@p0"
            CommandCompleted = Me.ExecuteSqlNonQuery(sResults, SGTIN96Value.ToString(), ReaderId, PalletId, DateTime.Now.ToString()) = 1
        Catch ex As Exception
            EventLogger.LogEvent("DB UpdateTagStatus error: " & ex.Message)
        End Try
        If CommandCompleted = False Then
            Try
                sResults = "INSERT INTO RFID.tblTagStatus VALUES (@p0, @p1, @p2, @p3, @p4)"
                Me.ExecuteSqlNonQuery(sResults, SGTIN96Value.ToString(), SGTIN96Value.GTINValue.ToString(), ReaderId, PalletId, DateTime.Now.ToString())
            Catch ex As Exception
                EventLogger.LogEvent("DB UpdateTagStatus error: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the pallet tag into every shipping row with this PalletId. There is no insert
    ''' fallback, so nothing changes when no row matches, and the row count is ignored.
    ''' </summary>
    Public Sub UpdatePalletTagId(ByVal PalletId As String, ByVal PalletSGTIN96Value As SGTIN96)
        Try
            Dim sResults As String = "UPDATE RFID.tblShippingStatus SET RFIDTag = @p1 WHERE PalletId=@p0"
            Me.ExecuteSqlNonQuery(sResults, PalletId, PalletSGTIN96Value.ToString())
        Catch ex As Exception
            EventLogger.LogEvent("DB UpdateTagStatus error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored reader and time for a tag, or Nothing when there is no row, a value is
    ''' NULL or cannot be parsed, or the query fails. UpdateTime is read back with DateTime.Parse
    ''' from text that the writers create with DateTime.Now.ToString(), so the round trip depends on
    ''' writing and reading under the same culture. The SGTIN96 in the result is the argument
    ''' object, not a value read from the row.
    ''' </summary>
    Public Function LookupTagStatus(ByVal SGTIN96Value As SGTIN96) As DataTypes.TagStatusInfo
        Dim TagStatus As DataTypes.TagStatusInfo = Nothing
        Dim sResults As String
        Try
            sResults = "SELECT * FROM RFID.tblTagStatus WHERE SGTIN96=@p0"
            SyncLock m_lock
                Dim select_cmd As SqlCommand = m_sqlDBConn.CreateCommand
                select_cmd.CommandText = sResults
                AddParameters(select_cmd, SGTIN96Value.ToString())
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                Try
                    If dr.Read Then
                        Try
                            TagStatus = New DataTypes.TagStatusInfo()
                            TagStatus.SGTIN96Value = SGTIN96Value
                            TagStatus.ReaderId = CStr(dr("LastReaderId")).Trim()
                            TagStatus.TimeStamp = DateTime.Parse(CStr(dr("UpdateTime")))
                        Catch ex As Exception
                            ' Reset so a partly filled object is never returned.
                            TagStatus = Nothing
                            EventLogger.LogEvent("DB Error LookupTagStatus: " & ex.Message)
                        End Try
                    End If
                Catch ex As Exception
                    EventLogger.LogEvent("DB Error LookupTagStatus: " & ex.Message)
                Finally
                    dr.Close()
                End Try
            End SyncLock
        Catch ex As Exception
            EventLogger.LogEvent("DB Error LookupTagStatus: " & ex.Message)
        End Try
        Return TagStatus
    End Function

    ''' <summary>
    ''' Data is cut to its first 4000 characters: a 5000-character value keeps its first 4000, and a
    ''' 10-character value stays whole. The cut runs before the Try, so a Data of Nothing throws to
    ''' the caller instead of being logged. The six values go positionally into the columns in the
    ''' order listed.
    ''' </summary>
    Public Sub LogSAPPost(ByVal PostInfo As SAPAIIControl.SAPPostInfo)
        Dim EncInstanceData As String = PostInfo.Data.Substring(0, Math.Min(PostInfo.Data.Length, 4000))
        Dim sResults As String
        Try
            sResults = "INSERT INTO RFID.tblSAPPost VALUES (@p0,@p1,@p2,@p3,@p4,@p5)"
            ExecuteSqlNonQuery(sResults, _
                               PostInfo.SensorId, _
                               PostInfo.ReaderId, _
                               PostInfo.ObsId, _
                               PostInfo.TimeStamp, _
                               EncInstanceData, _
                               PostInfo.StatusCode)
        Catch ex As Exception
            EventLogger.LogEvent("DB Error logging SAP Post: " & ex.Message)
        End Try
    End Sub

    Public Sub LogSAPReply(ByVal ReplyInfo As SAPAIIControl.SAPReplyInfo)
        Dim EncInstanceData As String
        Dim CommandCompleted As Boolean = False
        EncInstanceData = ReplyInfo.Data.Substring(0, Math.Min(ReplyInfo.Data.Length, 4000))
        Dim sResults As String
        Try
            sResults = "UPDATE RFID.tblSAPReply SET Data=@p4 WHERE SensorId=@p0 AND ReaderId=@p1 AND ObsId=@p2 AND TimeStamp=@p3 AND MessageNum=@p5 AND ExtCmd=@p6"
            CommandCompleted = Me.ExecuteSqlNonQuery(sResults, _
                                                     ReplyInfo.SensorId, _
                                                     ReplyInfo.ReaderId, _
                                                     ReplyInfo.Id, _
                                                     ReplyInfo.TimeStamp, _
                                                     EncInstanceData, _
                                                     ReplyInfo.MessageNum, _
                                                     ReplyInfo.ExtCmd) = 1
        Catch ex As Exception
            EventLogger.LogEvent("DB Error logging SAP Reply: " & ex.Message)
        End Try
        If CommandCompleted = False Then
            Try
                sResults = "INSERT INTO RFID.tblSAPReply VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)"
                Me.ExecuteSqlNonQuery(sResults, _
                                      ReplyInfo.SensorId, _
                                      ReplyInfo.ReaderId, _
                                      ReplyInfo.Id, _
                                      ReplyInfo.TimeStamp, _
                                      EncInstanceData, _
                                      ReplyInfo.MessageNum, _
                                      ReplyInfo.ExtCmd)
            Catch ex As Exception
                EventLogger.LogEvent("DB Error logging SAP Reply: " & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection from the unmodified setting rather than using the shared one, so it
    ''' neither takes m_lock nor waits on other commands. The Finally closes this connection on
    ''' every path. Returns Nothing when no row matches, when the open fails, or when the query
    ''' fails.
    ''' </summary>
    Public Function GetCertOfCompInfo(ByVal ProductId As String) As DataTypes.CertOfCompInfo
        Dim CertInfo As DataTypes.CertOfCompInfo = Nothing
        Dim DBConn As SqlConnection = Nothing

        Try
            DBConn = New SqlConnection(My.Settings.DBConnectionString)
            DBConn.Open()

            If DBConn.State = ConnectionState.Open Then
                Dim sDBCommand As String = "SELECT CompliesWith, Manufacturer, Contact, Issuer, Tester, DateOfTest FROM RFID.tblCertOfCompliance WHERE ProductId=@p0"
                Dim select_cmd As SqlCommand = DBConn.CreateCommand
                select_cmd.CommandText = sDBCommand
                AddParameters(select_cmd, ProductId)
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                If dr.Read Then
                    ' CertInfo exists before its fields are read, so if a text column is NULL,
                    ' CStr throws part way through and the partly filled object is still returned
                    ' after the error is logged.
                    CertInfo = New DataTypes.CertOfCompInfo()
                    CertInfo.CompliesWith = CStr(dr("CompliesWith")).Trim()
                    CertInfo.Manufacturer = CStr(dr("Manufacturer")).Trim()
                    CertInfo.Contact = CStr(dr("Contact")).Trim()
                    CertInfo.CertIssuedBy = CStr(dr("Issuer")).Trim()
                    CertInfo.TestedBy = CStr(dr("Tester")).Trim()

                    Dim buffer As Object = dr("DateOfTest")
                    ' A NULL test date becomes Date.MinValue instead of failing the whole read.
                    If Not DBNull.Value.Equals(buffer) Then
                        CertInfo.DateTested = CDate(buffer)
                    Else
                        CertInfo.DateTested = Date.MinValue
                    End If
                End If
                dr.Close()
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB GetCertOfCompInfo error: " & ex.Message)
        Finally
            If DBConn IsNot Nothing Then
                If DBConn.State = ConnectionState.Open Then
                    DBConn.Close()
                End If
                DBConn = Nothing
            End If
        End Try
        Return CertInfo
    End Function

    ''' <summary>
    ''' Counts log rows for this date, line and product, so the result is True for one or more
    ''' matches. ProdDate is compared as ProdDate.ToString() text, the same form InsertCertHistory
    ''' writes, so both must run under the same culture to match. Any error is logged and gives
    ''' False.
    ''' </summary>
    Public Function CertHistoryExists(ByVal ProdDate As DateTime, ByVal ProdLine As String, ByVal ProductId As String) As Boolean
        Dim DBConn As SqlConnection = Nothing
        Dim HistoryExists As Boolean = False

        Try
            DBConn = New SqlConnection(My.Settings.DBConnectionString)
            DBConn.Open()

            If DBConn.State = ConnectionState.Open Then
                Dim sDBCommand As String = "SELECT COUNT(*) FROM RFID.tblCertOfComplianceLog WHERE SerialDate=@p0 AND ProductionLine=@p1 AND ProductId=@p2"
                Dim select_cmd As SqlCommand = DBConn.CreateCommand
                select_cmd.CommandText = sDBCommand
                AddParameters(select_cmd, ProdDate.ToString(), ProdLine, ProductId)
                Dim dr As SqlDataReader = select_cmd.ExecuteReader
                If dr.Read Then
                    Dim i As Integer = CInt(dr(0))
                    HistoryExists = i > 0
                End If
                dr.Close()
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB CertHistoryExists error: " & ex.Message)
        Finally
            If DBConn IsNot Nothing Then
                If DBConn.State = ConnectionState.Open Then
                    DBConn.Close()
                End If
                DBConn = Nothing
            End If
        End Try
        Return HistoryExists
    End Function

    ''' <summary>
    ''' Inserts nine values by position: date text, line and product, then the six certificate
    ''' fields, the last of which is DateTested as text (Date.MinValue when GetCertOfCompInfo found
    ''' a NULL). Returns True only when exactly one row was inserted; a failed open, a ProdCert of
    ''' Nothing or an insert error gives False.
    ''' </summary>
    Public Function InsertCertHistory(ByVal ProdDate As DateTime, ByVal ProdLine As String, ByVal ProductId As String, _
                                      ByVal ProdCert As DataTypes.CertOfCompInfo) As Boolean
        Dim DBConn As SqlConnection = Nothing
        Dim HistoryInserted As Boolean = False

        Try
            DBConn = New SqlConnection(My.Settings.DBConnectionString)
            DBConn.Open()

            If DBConn.State = ConnectionState.Open Then
                Dim sDBCommand As String = "INSERT INTO RFID.tblCertOfComplianceLog VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)"
                Dim insert_cmd As SqlCommand = DBConn.CreateCommand
                insert_cmd.CommandText = sDBCommand
                AddParameters(insert_cmd, _
                              ProdDate.ToString(), ProdLine, ProductId, _
                              ProdCert.CompliesWith, ProdCert.Manufacturer, ProdCert.Contact, _
                              ProdCert.CertIssuedBy, ProdCert.TestedBy, ProdCert.DateTested.ToString())
                Dim i As Integer = insert_cmd.ExecuteNonQuery
                HistoryInserted = (i = 1)
            End If
        Catch ex As Exception
            EventLogger.LogEvent("DB InsertCertHistory error: " & ex.Message)
        Finally
            If DBConn IsNot Nothing Then
                If DBConn.State = ConnectionState.Open Then
                    DBConn.Close()
                End If
                DBConn = Nothing
            End If
        End Try
        Return HistoryInserted
    End Function

    ''' <summary>
    ''' Runs a command that returns no rows and gives the number of rows affected, or 0 on failure,
    ''' which the update-or-insert callers read as not done. On a SqlException it logs, waits 100 to
    ''' 499 milliseconds while still holding the lock, and retries once. Other exceptions, such as
    ''' the field being Nothing, are logged and not retried.
    ''' </summary>
    Private Function ExecuteSqlNonQuery(ByVal sSqlCmd As String, ByVal ParamArray Values() As Object) As Integer
        Dim nRes As Integer = 0
        SyncLock m_lock
            Try
                Dim cmd As SqlCommand = m_sqlDBConn.CreateCommand
                cmd.CommandText = sSqlCmd
                AddParameters(cmd, Values)
                nRes = cmd.ExecuteNonQuery()
            Catch ex As SqlException
                EventLogger.LogEvent("DB SqlException Error " & CStr(ex.Number) & ": " & ex.Message)
                Threading.Thread.Sleep(New Random().Next(100, 500))
                Try
                    ' A fresh command is needed because adding the values again to cmd would put a
                    ' second @p0 and so on into its collection.
                    Dim retryCmd As SqlCommand = m_sqlDBConn.CreateCommand
                    retryCmd.CommandText = sSqlCmd
                    AddParameters(retryCmd, Values)
                    nRes = retryCmd.ExecuteNonQuery()
                Catch ex2 As SqlException
                    EventLogger.LogEvent("DB ExecuteStoreProcNonQuery repeated did not work " & CStr(ex2.Number) & ": " & ex2.Message)
                Catch ex2 As Exception
                    EventLogger.LogEvent("DB ExecuteStoreProcNonQuery repeated did not work: " & ex2.Message)
                End Try
            Catch ex As Exception
                EventLogger.LogEvent("DB ExecuteStoreProcNonQuery Error: " & ex.Message)
            End Try
        End SyncLock
        Return nRes
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, Nothing when no row comes back or the command
    ''' fails, and DBNull.Value when that column is NULL. Unlike ExecuteSqlNonQuery, it does not
    ''' retry.
    ''' </summary>
    Private Function ExecuteSqlScalar(ByVal sSqlCmd As String, ByVal ParamArray Values() As Object) As Object
        Dim res As Object = Nothing
        SyncLock m_lock
            Try
                Dim cmd As SqlCommand = m_sqlDBConn.CreateCommand
                cmd.CommandText = sSqlCmd
                AddParameters(cmd, Values)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                Try
                    If dr.Read Then
                        Try
                            res = dr(0)
                        Catch ex As Exception
                            res = Nothing
                            EventLogger.LogEvent("DB ExecuteStoreProcQueryResult Error: " & ex.Message)
                        End Try
                    End If
                Catch ex As Exception
                    EventLogger.LogEvent("DB ExecuteStoreProcQueryResult Error: " & ex.Message)
                Finally
                    ' Closing in Finally frees the shared connection for the next caller.
                    dr.Close()
                End Try
            Catch ex As SqlException
                EventLogger.LogEvent("ExecuteStoreProcQueryResult DB SqlException Error " & CStr(ex.Number) & ": " & ex.Message)
            Catch ex As Exception
                EventLogger.LogEvent("DB ExecuteStoreProcQueryResult Error: " & ex.Message)
            End Try
        End SyncLock
        Return res
    End Function

    Private Shared Sub AddParameters(ByVal cmd As SqlCommand, ByVal ParamArray Values() As Object)
        If Values Is Nothing Then
            Return
        End If
        For i As Integer = 0 To Values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i.ToString(), If(Values(i), DBNull.Value))
        Next
    End Sub

    ''' <summary>
    ''' Converts the current reader row into a ProductInfo and trims its text fields. A NULL or
    ''' unconvertible column makes a conversion throw; the method then logs the error and returns
    ''' Nothing, which GetProductList uses to stop reading.
    ''' </summary>
    Private Function ParseProductInfo(ByVal dr As SqlDataReader) As DataTypes.ProductInfo
        Dim prodinfo As DataTypes.ProductInfo = New DataTypes.ProductInfo
        Try
            prodinfo.GTIN14 = CStr(dr("GTIN14")).Trim()
            prodinfo.ProductId = CStr(dr("ProductId")).Trim()
            prodinfo.Description = CStr(dr("Description")).Trim()
            prodinfo.InvertLabel = CBool(dr("InvertLabel"))
            prodinfo.MaxPerPallet = CInt(dr("MaxPerPallet"))
            prodinfo.RFIDEnabled = CBool(dr("RFIDEnabled"))
        Catch ex As Exception
            prodinfo = Nothing
            EventLogger.LogEvent("DB ParseProductInfo error: " & ex.Message)
        End Try
        Return prodinfo
    End Function

End Class
