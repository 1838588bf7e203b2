Imports Xunit

''' <summary>
''' Checks that starting the program registers this machine in NETCOM_VirtualServers; the table is
''' emptied first, so exactly one row is expected.
''' </summary>
<Collection("Program")>
Public Class P03_RegisterTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    <Fact>
    Public Sub StartRegistersThisPCWithItsWanIPAndExpiry()
        F.Sql("DELETE FROM NETCOM_VirtualServers")
        Dim Main = F.Start(F.NewConnection())
        ' Registration can lag behind Start, so messages are pumped and the table polled up to 300
        ' times 100 ms, about 30 s.
        For i As Integer = 1 To 300
            Windows.Forms.Application.DoEvents()
            If CInt(F.Sql("SELECT COUNT(*) FROM NETCOM_VirtualServers")) > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Using cn = F.Open(), dr = New Data.SqlClient.SqlCommand("SELECT * FROM NETCOM_VirtualServers", cn).ExecuteReader()
            Assert.True(dr.Read())
            Assert.Equal(Environment.MachineName, dr("VirtualServer"))
            Assert.Equal("Tiskový server", dr("Description"))
            Assert.Equal("127.0.0.1", dr("IPAdress"))
            ' DateForDelete is expected about a minute ahead, between 50 and 61 seconds from now.
            Assert.InRange(CDate(dr("DateForDelete")), Now.AddSeconds(50), Now.AddSeconds(61))
            Assert.True(CBool(dr("Active")))
            Assert.False(dr.Read())
        End Using
    End Sub
End Class
