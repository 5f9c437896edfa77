''' <summary>
''' The values that the forms share: the Logger32 link, the QRZ session and the fields of the last
''' lookup.
''' </summary>
Module Globals
    ' Logger32 link
    Public L32Msg As Integer
    Public L32hWnd As Integer
    Public GhW As Integer
    Public Connected As Boolean
    Public rejectRetry As Integer
    Public isLogger32There As Integer
    Public Logger32TextBoxhWnd As Integer
    Public RadioInUse As String
    Public tBuffer As String

    ' QRZ session and the record received from Logger32
    Public userName As String
    Public passWord As String
    Public idString As String
    Public callString As String
    Public strCall As String = ""
    Public posCall, posCallUpdate, posCallLookup, lenCall As Integer
    Public posFrom, posTo As Integer
    Public strArryDate() As String
    Public ExpDateString As String
    Public lenSessionID, lenExpDate As Integer
    Public flagUpdate, flagLookup, flagBio As Boolean

    ' Fields of the lookup reply
    Public strFname, strAddr1, strQTH, strZIP, strDXCC, strState, strCounty As String
    Public strCountry, strGrid, strIOTA, strQSLMgr, strEmail As String
    Public lenfName, lenAddr1, lenQTH, lenZIP, lenDXCC, lenState, lenCounty As Integer
    Public lenCountry, lenGrid, lenIOTA, lenQSLMgr, lenEmail As Integer
    Public strBio, strAddr, strAddr2, sendADIF As String

    ' USState.txt
    Public strAppPath As String
    Public fileNameUSState As String
    Public USStateTable As String
End Module
