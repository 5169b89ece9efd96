Imports System.IO
Imports System.Web.Services.Protocols
Imports Xunit

''' <summary>
''' The "WebServices" collection supplies the fixture whose server writes into DataFolder.
''' </summary>
<Collection("WebServices")>
Public Class XmlWriterServiceTests
    Private ReadOnly reports As String

    Public Sub New(ByVal fixture As StandInFixture)
        ' Reports written by the service are expected in the server's data folder, under
        ' "reports".
        reports = Path.Combine(fixture.Server.DataFolder, "reports")
    End Sub

    ''' <summary>
    ''' Builds a DataSet "Reporte" with one table, "Ventas", whose int column "Monto" holds one row
    ''' per amount, in order.
    ''' </summary>
    Private Shared Function Sales(ParamArray amounts As Integer()) As DataSet
        Dim ds As New DataSet("Reporte")
        Dim table As DataTable = ds.Tables.Add("Ventas")
        table.Columns.Add("Monto", GetType(Integer))
        For Each amount As Integer In amounts
            table.Rows.Add(amount)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Reads a written file back and gives its Monto values in row order.
    ''' </summary>
    Private Shared Function Amounts(ByVal file As String) As Integer()
        Dim ds As New DataSet()
        ds.ReadXml(file)
        Return ds.Tables("Ventas").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("Monto"))).ToArray()
    End Function

    <Fact>
    Public Sub WritesChecksAndDeletesAReportAtTheConfiguredUrl()
        Dim service As New XmlWriterService()
        Assert.True(service.EscribeXML(Sales(10, 20), "ventas.xml"))
        Assert.True(service.ExisteRPT("ventas.xml"))
        Assert.Equal({10, 20}, Amounts(Path.Combine(reports, "ventas.xml")))

        ' An empty temp means there are no pieces to remove; deleting a file that is already gone
        ' gives False.
        Assert.True(service.BorraXMLTemp("ventas.xml", ""))
        Assert.False(service.ExisteRPT("ventas.xml"))
        Assert.False(service.BorraXMLTemp("ventas.xml", ""))
    End Sub

    <Fact>
    Public Sub JoinsPiecesWrittenToATemp()
        Dim service As New XmlWriterService()
        Dim temp As String = service.GetTemp("anual.xml")
        ' Each piece is added to the temp under the report name; JuntaTrozosXML then writes their
        ' rows into the report in the order they were written.
        Assert.True(service.EscribeXMLTemp(Sales(1, 2), "anual.xml", temp))
        Assert.True(service.EscribeXMLTemp(Sales(3), "anual.xml", temp))
        Assert.True(service.JuntaTrozosXML("anual.xml", "anual.xml", temp))
        Assert.Equal({1, 2, 3}, Amounts(Path.Combine(reports, "anual.xml")))

        Assert.True(service.BorraXMLTemp("anual.xml", temp))
        ' Once the temp is removed, it takes no more pieces.
        Assert.False(service.EscribeXMLTemp(Sales(4), "anual.xml", temp))
    End Sub

    <Fact>
    Public Async Function AServerFaultArrivesAsTheErrorOfTheAsyncCall() As Task
        Dim service As New XmlWriterService()
        ' The service reports completion through an event, so a TaskCompletionSource turns it into
        ' something the test can await; the handler is added before the call so the result is not
        ' missed.
        Dim done As New TaskCompletionSource(Of ExisteRPTCompletedEventArgs)()
        service.AddExisteRPTCompleted(Sub(sender, e) done.SetResult(e))
        ' The name points outside the reports folder, and the server answers with a fault.
        service.ExisteRPTAsync("../fuera.xml")
        Dim result As ExisteRPTCompletedEventArgs = Await done.Task
        Assert.IsType(Of SoapException)(result.Error)
        ' Reading Result of a call that failed throws a TargetInvocationException wrapping Error,
        ' as AsyncCompletedEventArgs does.
        Assert.Throws(Of Reflection.TargetInvocationException)(Function() result.Result)
    End Function
End Class
