Imports System.Data.SqlClient
Imports RFID_Label_Generator.My

' Needs the SQL Server stand-in running on the port in App.config's DBConnectionString:
' TdsStandIn 14330 src/Database/RFIDLive.sql stubs/TdsStandIn/seed.sql (see README).
' Keys are new on every run, so the tests can run again against the same stand-in.
Public Class DbTests
    ''' <summary>
    ''' DBManager.GetInstance supplies Db. Tests that close the connection or point it at another
    ''' server reopen it before they finish, so later tests find it open.
    ''' </summary>
    Private ReadOnly Db As DBManager = DBManager.GetInstance()
    ''' <summary>
    ''' One shared Random supplies tag serials and line numbers. Random values keep this run's rows
    ''' apart from rows that earlier runs left in the same database.
    ''' </summary>
    Private Shared ReadOnly Rnd As New Random()
    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens, and the first 10 become a per-instance
    ''' suffix. Used in ObsId, PalletId and production-line values, it lets Single() match only the
    ''' rows this test wrote.
    ''' </summary>
    Private ReadOnly Key As String = Guid.NewGuid().ToString("N").Substring(0, 10)

    ''' <summary>
    ''' A shared constructor runs once, before the first instance is built, so the settings are
    ''' loaded before any constructor calls OpenDatabase.
    ''' </summary>
    Shared Sub New()
        TestSettings.Load()
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for every test, so OpenDatabase runs before each one.
        ' OpensClosesAndReopens shows that calling it on an already open connection is harmless.
        Db.OpenDatabase()
    End Sub

    Private Shared Function NewTag() As SGTIN96
        ' The tag has filter value 3 and a 7-digit company prefix on a fixed GTIN. Its serial is 1
        ' to Integer.MaxValue - 1, because the upper bound of Next is exclusive, so each call very
        ' likely gives a tag key no earlier run used.
        Return New SGTIN96(3, New GTIN("00016337000019", 7), CULng(Rnd.Next(1, Integer.MaxValue)))
    End Function

    ' Reads what a write left in a table, on a connection of its own.
    Private Shared Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Object())
        Dim result As New List(Of Object())
        Using c As New SqlConnection(Settings.DBConnectionString)
            c.Open()
            Dim cmd As SqlCommand = c.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                ' Parameters are named @p0, @p1 and so on in argument order, so the SQL text
                ' refers to values by position. DBNull.Value passes SQL NULL.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            ' An INSERT returns no rows, so inserts also go through this method and simply yield
            ' an empty list.
            Using r As SqlDataReader = cmd.ExecuteReader()
                While r.Read()
                    ' A VB array bound is the last index, so FieldCount - 1 gives exactly
                    ' FieldCount slots for GetValues to fill.
                    Dim row(r.FieldCount - 1) As Object
                    r.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    <Fact>
    Public Sub OpensClosesAndReopens()
        Assert.True(Db.IsOpen)
        Db.CloseDatabase()
        Assert.False(Db.IsOpen)
        Db.OpenDatabase()
        ' A second open on an open connection must neither throw nor close it.
        Db.OpenDatabase()
        Assert.True(Db.IsOpen)
    End Sub

    <Fact>
    Public Sub AnUnreachableServerLeavesTheDatabaseClosedWithoutAThrow()
        Dim saved As String = Settings.DBConnectionString
        Try
            ' Port 1 on the loopback address refuses the connection. OpenDatabase must absorb
            ' that, the lookups must then return empty or Nothing, and the update must not throw.
            Settings.DBConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=RFIDLive;User ID=rfid;Password=rfid;"
            Db.OpenDatabase()
            Assert.False(Db.IsOpen)
            Assert.Empty(Db.GetProductList())
            Assert.Null(Db.LookupProduct("00016337000019"))
            Db.UpdateTagStatus(NewTag(), "R")
        Finally
            ' The string is restored before reopening, because reopening with the bad string would
            ' leave the connection closed for the tests that follow.
            Settings.DBConnectionString = saved
            Db.OpenDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub ListsAndLooksUpProducts()
        Dim list As List(Of DataTypes.ProductInfo) = Db.GetProductList()
        ' Checks that the list maps the GTIN-14, the product id and the RFIDEnabled flag from the
        ' seeded rows.
        Assert.Contains(list, Function(p) p.GTIN14 = "10016337000030" AndAlso p.ProductId = "PT-1003" AndAlso Not p.RFIDEnabled)
        Dim found As DataTypes.ProductInfo = Db.LookupProduct("00016337000026")
        Assert.Equal("Adhesive bandages assorted", found.Description)
        Assert.True(found.InvertLabel)
        Assert.Equal(60, found.MaxPerPallet)
        ' A GTIN with no product row gives Nothing, not an empty ProductInfo.
        Assert.Null(Db.LookupProduct("00016337000033"))
    End Sub

    <Fact>
    Public Sub ReadsTodaysProductionStatusAndTheNextShipment()
        ' Counts are the last four characters of the New row's texts; the RFID count is on the
        ' BELMEDEX row. A row of another day is not today's status.
        Dim line As Integer = Rnd.Next(20, 99)
        Dim ins As String = "INSERT INTO RFID.tblProductionStatus VALUES (@p0, @p1, @p2, @p3, @p4, @p5)"
        ' Last four characters of "LN<line>0150" are "0150", giving ProductLabelCount 150.
        ' Likewise "0480" gives PalletLabelCount 480.
        Rows(ins, "00016337000019", "Line" & line & "New", Date.Today, "LN" & line & "0150", "LN" & line & "0480", DBNull.Value)
        Rows(ins, "00016337000019", "Line" & line & "BELMEDEX", Date.Today, DBNull.Value, DBNull.Value, 37)
        ' Yesterday's row carries 0999 in both texts. The asserts of 150 and 480 prove rows are
        ' filtered to today's date.
        Rows(ins, "00016337000019", "Line" & line & "New", Date.Today.AddDays(-1), "LN" & line & "0999", "LN" & line & "0999", DBNull.Value)
        ' The shipping row is dated three days ahead with NextShipCount 12. The lookup returns
        ' that ship date in PalletId, as text that CDate turns back into the date.
        Rows("INSERT INTO RFID.tblShippingStatus (LineId, ShipDate, NextShipCount, ProductId, LineName) VALUES (@p0, @p1, 12, @p2, @p3)",
             line, Date.Today.AddDays(3), "00016337000019", "Line" & line & "BELMEDEX")
        Dim ps As DataTypes.ProductionStatusInfo = Db.LookupProductionStatus(line, "00016337000019")
        Assert.Equal(150, ps.ProductLabelCount)
        Assert.Equal(480, ps.PalletLabelCount)
        Assert.Equal(37, ps.ProductionCount)
        Assert.Equal(Date.Today.AddDays(3), CDate(ps.PalletId))
        Assert.Equal(12, ps.PalletCount)
    End Sub

    <Fact>
    Public Sub ProductionStatusKeepsItsDefaultsWithoutRowsAndIsNothingForAnUnknownProduct()
        ' A random line from 100 to 998 has no status rows. The result keeps its defaults: zero
        ' counts, Integer.MaxValue for PalletLabelCount and Nothing for PalletId.
        Dim ps As DataTypes.ProductionStatusInfo = Db.LookupProductionStatus(Rnd.Next(100, 999), "00016337000026")
        Assert.Equal(0, ps.ProductLabelCount)
        Assert.Equal(Integer.MaxValue, ps.PalletLabelCount)
        Assert.Equal(0, ps.ProductionCount)
        Assert.Null(ps.PalletId)
        Assert.Equal(0, ps.PalletCount)
        ' For a product not in the catalogue the whole result is Nothing, not a default-filled
        ' object.
        Assert.Null(Db.LookupProductionStatus(1, "00016337000033"))
    End Sub

    <Fact>
    Public Sub ShippingStatusIsInsertedThenUpdatedAndPalletsGetTheirTag()
        ' A line from 1000 to 999999 almost surely has no shipping row yet, and the lookup reports
        ' 0 when none exists.
        Dim line As Integer = Rnd.Next(1000, 1000000)
        Assert.Equal(0, Db.LookupShippingStatus(line))
        Db.UpdateShippingStatus(line, 25)
        Assert.Equal(25, Db.LookupShippingStatus(line))
        Db.UpdateShippingStatus(line, 26)
        Assert.Equal(26, Db.LookupShippingStatus(line))
        ' The second update changes the existing row in place; exactly one row per line proves no
        ' duplicate was inserted.
        Assert.Single(Rows("SELECT NextShipCount FROM RFID.tblShippingStatus WHERE LineId=@p0", line))

        Dim pallet As SGTIN96 = NewTag()
        Db.UpdatePalletTagId("PL2405060800", pallet)
        ' Indexing (0)(0) requires a shipping row with this PalletId to exist already. The pallet
        ' tag's HexString is written to its RFIDTag column.
        Assert.Equal(pallet.HexString, Rows("SELECT RFIDTag FROM RFID.tblShippingStatus WHERE PalletId=@p0", "PL2405060800")(0)(0))
    End Sub

    <Fact>
    Public Sub LogsTagActivity()
        Dim tag As SGTIN96 = NewTag()
        Db.LogTagActivity(tag, "Sensor1", "Reader1", "Obs" & Key)
        ' Single proves one activity row per fresh tag. ProductId is filled from the tag's GTIN,
        ' not passed by the caller.
        Dim row As Object() = Rows("SELECT ProductId, SensorId, ReaderId, ObsId, UpdateTime FROM RFID.tblTagActivity WHERE SGTIN96=@p0", tag.HexString).Single()
        Assert.Equal(New Object() {"00016337000019", "Sensor1", "Reader1", "Obs" & Key}, row.Take(4).ToArray())
        ' UpdateTime is taken as the current time at logging, so it must lie within a minute of
        ' Now.
        Assert.InRange(CDate(row(4)), Now.AddMinutes(-1), Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub TagStatusIsInsertedThenUpdatedByBothForms()
        Dim tag As SGTIN96 = NewTag()
        ' A tag never written has no status and gives Nothing.
        Assert.Null(Db.LookupTagStatus(tag))
        Db.UpdateTagStatus(tag, "R1")
        Dim status As DataTypes.TagStatusInfo = Db.LookupTagStatus(tag)
        Assert.Equal("R1", status.ReaderId)
        Assert.InRange(status.TimeStamp, Now.AddMinutes(-1), Now.AddMinutes(1))
        ' The three-argument form also sets PalletId.
        Db.UpdateTagStatus(tag, "R2", "PL" & Key)
        Assert.Equal("R2", Db.LookupTagStatus(tag).ReaderId)
        ' Afterwards the two-argument form changes only the reader: the row ends as R3 with the
        ' pallet from the earlier call kept.
        Db.UpdateTagStatus(tag, "R3")
        Dim row As Object() = Rows("SELECT ProductId, LastReaderId, PalletId FROM RFID.tblTagStatus WHERE SGTIN96=@p0", tag.HexString).Single()
        Assert.Equal(New Object() {"00016337000019", "R3", "PL" & Key}, row)

        Dim other As SGTIN96 = NewTag()
        ' A tag first seen through the three-argument form is inserted with its pallet already
        ' set.
        Db.UpdateTagStatus(other, "R4", "PL" & Key)
        Assert.Equal("PL" & Key, Rows("SELECT PalletId FROM RFID.tblTagStatus WHERE SGTIN96=@p0", other.HexString).Single()(0))
    End Sub

    <Fact>
    Public Sub LogsASAPPostCutTo4000Characters()
        Dim post As New SAPAIIControl.SAPPostInfo With {.SensorId = "S1", .ReaderId = "R1", .ObsId = "Obs" & Key,
            .TimeStamp = New DateTime(2024, 6, 1, 10, 20, 30), .Data = New String("x"c, 4500), .StatusCode = 202}
        Db.LogSAPPost(post)
        Dim row As Object() = Rows("SELECT TimeStamp, Data, StatusCode FROM RFID.tblSAPPost WHERE ObsId=@p0", post.ObsId).Single()
        Assert.Equal(post.TimeStamp, row(0))
        ' The 4500-character Data is stored cut to its first 4000 characters, and TimeStamp and
        ' StatusCode round-trip unchanged.
        Assert.Equal(4000, CStr(row(1)).Length)
        Assert.Equal(202, row(2))
    End Sub

    <Fact>
    Public Sub ASAPReplyIsInsertedThenItsDataUpdated()
        Dim reply As New SAPAIIControl.SAPReplyInfo With {.SensorId = "S1", .ReaderId = "R1", .Id = "Id" & Key,
            .TimeStamp = New DateTime(2024, 6, 1, 10, 20, 30, 500), .Data = New String("a"c, 4100), .MessageNum = 7, .ExtCmd = "E1"}
        Db.LogSAPReply(reply)
        ' The 4100-character Data is likewise cut to 4000 on insert.
        Assert.Equal(4000, CStr(Rows("SELECT Data FROM RFID.tblSAPReply WHERE ObsId=@p0", reply.Id).Single()(0)).Length)
        reply.Data = "second"
        ' A second log with the same Id updates Data in place: Single proves there is no second
        ' row, and MessageNum stays 7.
        Db.LogSAPReply(reply)
        Dim row As Object() = Rows("SELECT Data, MessageNum FROM RFID.tblSAPReply WHERE ObsId=@p0", reply.Id).Single()
        Assert.Equal(New Object() {"second", 7}, row)
    End Sub

    <Fact>
    Public Sub ReadsTheCertificateAndLogsItsHistoryOnce()
        Dim cert As DataTypes.CertOfCompInfo = Db.GetCertOfCompInfo("PT-1001")
        Assert.Equal("ISO 13485:2016", cert.CompliesWith)
        Assert.Equal("J. Smith", cert.CertIssuedBy)
        Assert.Equal("Example Test Lab", cert.TestedBy)
        Assert.Equal(New Date(2024, 3, 15), cert.DateTested)
        ' An unknown product id gives Nothing.
        Assert.Null(Db.GetCertOfCompInfo("PT-9999"))

        ' Key is used as the production line so that no history exists for it before this test.
        Dim line As String = Key
        Assert.False(Db.CertHistoryExists(Date.Today, line, "PT-1001"))
        Assert.True(Db.InsertCertHistory(Date.Today, line, "PT-1001", cert))
        Assert.True(Db.CertHistoryExists(Date.Today, line, "PT-1001"))
        ' Existence is keyed by date as well as line and product, so tomorrow's date finds
        ' nothing.
        Assert.False(Db.CertHistoryExists(Date.Today.AddDays(1), line, "PT-1001"))
        ' The logged row copies the Manufacturer from the certificate read above.
        Assert.Equal("Example Medical Products Inc.", Rows("SELECT Manufacturer FROM RFID.tblCertOfComplianceLog WHERE ProductionLine=@p0", line).Single()(0))
    End Sub
End Class
