' Plain data holders whose public fields take the values of a JSON links response; one response
' carries several arrays of link entries, each giving a file name with retrieve and acknowledge
' URIs.
Imports Newtonsoft.Json

' This is for Deserialising Test compendium Links request.
Public Class TestCompendiumsLinksResponse
    Public transactionId As String
    Public fullFileLinks() As TestCompendiumsLinks
    Public deltaFileLinks() As TestCompendiumsLinks
    Public previouslyNotifiedDeltasLinks() As TestCompendiumsLinks
    Public previouslyNotifiedFullFileLinks() As TestCompendiumsLinks
    Public errorMessage As String
End Class

Public Class TestCompendiumsLinks
    Public relatedTransactionId As String
    Public fileName As String
    Public retrieveURI As String
    Public ackURI As String
    Public Overrides Function ToString() As String
        ' Gives only the file name; the URIs and related transaction id are left out of the text
        ' form.
        ToString = fileName
    End Function
End Class
