Imports System.Text.RegularExpressions

''' <summary>TestOrders' Send Order on both order services, filled in and clicked as a user does.</summary>
Public Class OrdersTests
    ' {0} and {1} are the form's template fields: the time and its ticks.
    Private Const ORDER As String = "MSH|^~\&|LABCLIENT|RV2001|HUBLAB|LAB01|{0:yyyyMMddHHmmss}||ORM^O01|T{1}|P|2.3" & vbCrLf &
        "PID|1||P12345||DOE^JANE^Q||19700101|F" & vbCrLf & "ORC|NW|ORD001" & vbCrLf & "OBR|1|ORD001||85025^CBC WITH DIFF^L"

    ''' <summary>Fills the form, clicks Send Order; returns the form and the message boxes' texts.</summary>
    Private Shared Function Send(service As String, secret As String, order As String, ByRef messages As List(Of String)) As TestOrders.frmTestOrders
        Dim f As New TestOrders.frmTestOrders()
        f.Show()
        f.txtUserName.Text = "lab-client"
        f.txtPassword.Text = secret
        f.cboWebServiceURL.Text = Hub.Url
        ' The selection text picks which order service Send Order calls.
        f.cboWebServiceSelection.Text = service
        ' The template fields in ORDER are left unformatted; the form fills them in.
        f.txtOrdersHL7Message.Text = order
        messages = Modals.Run(AddressOf f.btnSendOrder.PerformClick)
        Return f
    End Function

    <Theory>
    <InlineData("Order Service (JAX-WS)", "Status: success\r\nTransaction ID: [0-9a-f]{32}\r\nRequest Time: ")>
    <InlineData("Order Service (JAX-RS)", "^MSH\|\^~\\&\|HUBLAB\|LAB01\|LABCLIENT\|RV2001\|.*\r\nMSA\|AA\|T\d+\|")>
    Public Sub SendsOrder(service As String, expected As String)
        Dim messages As List(Of String) = Nothing
        Dim f = Send(service, "lab-secret-1", ORDER, messages)
        Assert.Empty(messages)
        Assert.Matches(expected, f.txtResults.Text)
        ' Both services carry the same acceptance text, naming the patient, the test count and the
        ' transaction id.
        Assert.Matches("Order T\d+ accepted for patient DOE, JANE Q: 1 test\(s\); transaction [0-9a-f]{32}", f.txtResults.Text)
        f.Close()
    End Sub

    <Theory>
    <InlineData("Order Service (JAX-WS)", "Status: failure")>
    <InlineData("Order Service (JAX-RS)", "MSA|AR|T")>
    Public Sub ShowsWhyAnOrderIsRefused(service As String, expected As String)
        Dim messages As List(Of String) = Nothing
        ' Changing the type to ORU^R01 and OBR to NTE gives two faults. The reply lists them
        ' together, missing OBR first.
        Dim f = Send(service, "lab-secret-1", ORDER.Replace("ORM^O01", "ORU^R01").Replace("OBR|", "NTE|"), messages)
        Assert.Empty(messages)
        Assert.Contains(expected, f.txtResults.Text)
        Assert.Contains("segment OBR is missing; MSH-9 message type is 'ORU^R01', expected ORM^O01", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub WrongClientSecretShowsError()
        Dim messages As List(Of String) = Nothing
        Dim f = Send("Order Service (JAX-WS)", "wrong-secret", ORDER, messages)
        ' A wrong client secret gives one error box and leaves the results box empty.
        Assert.StartsWith("Error Sending Order" & vbCrLf & "Details: ", Assert.Single(messages))
        Assert.Equal("", f.txtResults.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AsksBeforeSendingToProductionAndStopsOnNo()
        Dim f As New TestOrders.frmTestOrders()
        f.Show()
        ' A URL that isn't the local hub makes Send Order ask first, and answer:=1 clicks No.
        f.cboWebServiceURL.Text = "https://hubvelocity.dev.labvendor.example"
        f.txtOrdersHL7Message.Text = ORDER
        Assert.Equal({"You are going to be accessing the production system.  Are you sure you want to do this?"},
                     Modals.Run(AddressOf f.btnSendOrder.PerformClick, answer:=1))
        ' After No, nothing is sent, so the results box stays empty.
        Assert.Equal("", f.txtResults.Text)
        f.Close()
    End Sub
End Class
