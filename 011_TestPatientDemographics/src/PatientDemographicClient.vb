' Submits ADT messages to a web service over HTTP, either one at a time or as a batch, and returns
' the service's reply text. Each send first gets a bearer token by posting the stored client
' credentials to the token endpoint. It then posts a JSON body whose single adtMessage field holds
' the Base64-encoded message. The base URL and credentials are fixed when the object is built, and
' both send methods reuse the mADTMessage field. Transport errors are shown in message boxes, and
' a failure text is returned in place of a reply.
Imports System.IO
Imports System.Net
Imports RestSharp
Imports Newtonsoft.Json

Public Class PatientDemographicClient

    Private Const submitRealTimeADTMessage As String = "hub-resource-server/oauth2/demographics/submitRealTimeADTMessage"
    Private Const submitBatchADTMessage As String = "hub-resource-server/oauth2/demographics/submitBatchADTMessage"

    ''' <summary>
    ''' Sent as client_id and client_secret in the token request.
    ''' </summary>
    Private mUserName As String = ""
    Private mPassword As String = ""
    Private mWebServiceURL As String = ""

    'Sort exceptions
    Private Const EXCEPTION_FORBIDDEN As String = "The request failed with HTTP status 403: Forbidden."
    ''' <summary>
    ''' These are compared with WebException.Message by exact text, so any other wording falls to
    ''' the generic message.
    ''' </summary>
    Private Const EXCEPTION_REMOTE_NAME As String = "The underlying connection was closed: The remote name could not be resolved."
    Private Const EXCEPTION_UNABLE_CONNECT As String = "The underlying connection was closed: Unable to connect to the remote server."

    'Escape String for ADT Message
    Private mADTMessage As String = ""

    ''' <summary>
    ''' Stores the values without checking them; nothing is sent until a send method is called.
    ''' </summary>
    Public Sub New(UserName As String, Password As String, WebServiceURL As String)

        Try
            mUserName = UserName
            mPassword = Password
            mWebServiceURL = WebServiceURL

        Catch ex As System.Exception
            System.Console.Write(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty string when the reply has no access_token string, and the Bearer header
    ''' then carries no token.
    ''' </summary>
    Private Function GetAccessToken() As String

        Dim client = New RestClient(mWebServiceURL)
        Dim request = New RestRequest("hub-authorization-server/oauth2/token", DataFormat.None)

        ' Common Headers
        request.AddHeader("Content-Type", "application/x-www-form-urlencoded")
        ' RFC 1123 format in UTC, e.g. "Mon, 01 Jan 2024 00:00:00 GMT".
        request.AddHeader("Date", Now.ToUniversalTime.ToString("r"))

        ' Parameters in post body (Forms)
        request.AddParameter("", "grant_type=client_credentials&client_id=" & mUserName & "&client_secret=" & mPassword, ParameterType.RequestBody)

        ' get response
        Dim response As IRestResponse = client.Post(request)

        ' parse JSON
        Dim r As JsonTextReader = New JsonTextReader(New StringReader(response.Content))
        Dim fieldName As String = ""
        Dim token As String = ""

        ' fieldName keeps the most recent property name at any nesting depth, so a string under
        ' any access_token key is taken, and the last one wins.
        While r.Read()
            Select Case r.TokenType
                Case JsonToken.PropertyName
                    fieldName = r.Value.ToString()
                Case JsonToken.String
                    If fieldName = "access_token" Then
                        token = r.Value.ToString()
                    End If
            End Select
        End While

        Return token
    End Function

    Public Function sendRealTime(ADTMessage As String) As String

        ' Stays Nothing unless a reply arrives, which is how the end of the method tells success
        ' from failure.
        Dim Result As String = Nothing
        Dim path As String = mWebServiceURL & submitRealTimeADTMessage

        Try
            ' An empty message is sent empty, not as the last message sent through this
            ' instance. A Nothing message throws and ends in the general Catch.
            If ADTMessage.Length > 0 Then
                ' This removes the literal two-character sequence backslash-n, not real newline
                ' characters.
                mADTMessage = ADTMessage.Replace("\n", "")
            Else
                mADTMessage = ""
            End If

            Dim body As String = "{" & Chr(34) & "adtMessage" & Chr(34) & ":" & Chr(34)
            ' CRLF is turned into CR before lone LF is, so "A\r\nB\nC" becomes "A\rB\rC". Doing LF
            ' first would leave "A\r\rB". Base64 keeps the JSON string free of quotes and control
            ' characters.
            body = body & System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(mADTMessage.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)))
            body = body & Chr(34)
            body = body & "}"

            Dim client = New RestClient(path)
            client.Timeout = -1

            Dim request = New RestRequest(Method.POST)
            request.AddHeader("Content-Type", "application/json")
            request.AddHeader("Accept", "application/json")
            ' A new token is requested for every message sent.
            request.AddHeader("Authorization", "Bearer " & GetAccessToken)
            request.AddParameter("application/json", body, ParameterType.RequestBody)

            ' A failed connection or a timeout comes back in the response instead of being thrown.
            Dim response As IRestResponse = client.Execute(request)
            ' Rethrowing sends transport errors into the Catch blocks below, where a WebException
            ' gets a message matched to its text.
            If response.ErrorException IsNot Nothing Then Throw response.ErrorException
            Result = response.Content

        Catch ex As WebException
            ' Matching is by exact message text against the class constants.
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The Web Host URL or the Web Service Endpoint is incorrect. For example, in the certification environment, enter https://hub-cert.example/" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case Else
                    MsgBox("Error Sending Order" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "ABN/REQ Client")
            End Select

        Catch ex As Exception
            MsgBox("Error Sending Order" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "ABN/REQ Client")

        End Try

        ' A reply with empty content still counts as success and returns "". After any caught
        ' error, Result is Nothing, and &= on Nothing yields just the failure text plus a newline.
        If Not Result Is Nothing Then
            System.Console.WriteLine(Result)
        Else
            System.Console.WriteLine("Failed to properly call submitRealTimeADTMessage WebService method.")
            Result &= "Failed to properly call submitRealTimeADTMessage WebService method." & vbNewLine
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Works like sendRealTime, step for step, but posts to the batch endpoint and reports its own
    ''' failure text.
    ''' </summary>
    Public Function sendBatchMode(ADTMessage As String) As String

        Dim Result As String = Nothing
        Dim path As String = mWebServiceURL & submitBatchADTMessage

        Try
            ' As in sendRealTime, an empty message is sent empty, and a Nothing message throws
            ' into the general Catch.
            If ADTMessage.Length > 0 Then
                mADTMessage = ADTMessage.Replace("\n", "")
            Else
                mADTMessage = ""
            End If

            Dim body As String = "{" & Chr(34) & "adtMessage" & Chr(34) & ":" & Chr(34)
            body = body & System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(mADTMessage.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)))
            body = body & Chr(34)
            body = body & "}"

            Dim client = New RestClient(path)
            client.Timeout = -1

            Dim request = New RestRequest(Method.POST)
            request.AddHeader("Content-Type", "application/json")
            request.AddHeader("Accept", "application/json")
            request.AddHeader("Authorization", "Bearer " & GetAccessToken)
            request.AddParameter("application/json", body, ParameterType.RequestBody)

            ' A failed connection or a timeout comes back in the response instead of being thrown.
            Dim response As IRestResponse = client.Execute(request)
            ' Rethrown so connection failures reach the WebException handler instead of returning
            ' empty content.
            If response.ErrorException IsNot Nothing Then Throw response.ErrorException
            Result = response.Content

        Catch ex As WebException
            Select Case ex.Message
                Case EXCEPTION_FORBIDDEN
                    MsgBox("The Web Host URL or the Web Service Endpoint is incorrect. For example, in the certification environment, enter https://hub-cert.example/" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case EXCEPTION_REMOTE_NAME
                    MsgBox("The remote name could not be resolved.  Either the Hub web services are down right now, or the URL is spelled incorrectly." & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case EXCEPTION_UNABLE_CONNECT
                    MsgBox("Could not connect to the remote server.  Please check to make sure you are using HTTPS if you are connecting to a secure server." & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "Patient Demographics Client")
                Case Else
                    MsgBox("Error Sending Order" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "ABN/REQ Client")
            End Select

        Catch ex As Exception
            MsgBox("Error Sending Order" & vbCrLf & "Details: " & ex.Message, MsgBoxStyle.OkOnly, "ABN/REQ Client")

        End Try

        ' Returns either the service reply or the batch failure text, never Nothing.
        If Not Result Is Nothing Then
            System.Console.WriteLine(Result)
        Else
            System.Console.WriteLine("Failed to properly call submitBatchADTMessage WebService method.")
            Result &= "Failed to properly call submitBatchADTMessage WebService method." & vbNewLine
        End If

        Return Result
    End Function

End Class
