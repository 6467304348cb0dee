' Holds the update-check settings and asks a web server for the latest version. The settings are
' the version-info address, the download address and the check periodicity in days, kept as text.
' The constructor loads the three values from the per-user VB settings store and uses built-in
' defaults where nothing is stored. Reset restores the defaults in memory only, and SaveSettings
' writes the current values back under the same keys. VersionInfo sends a request to the
' version-info address and reads the version parts and release notes from the response headers
' rather than the body.
Imports System.Net

Public Class WebUpdate
    Const CLASTVERSIONINFURL = "http://updates.example/soft/versioninfo.asp"
    Const CDOWNLOADUPDATEFROMURL = "http://updates.example/soft/downloads.asp"

    Private lLastVersionInfoURL As String
    Private lDownloadUpdateFromURL As String
    ''' <summary>
    ''' Held as text, not a number; "0" is the default in both Reset and the constructor.
    ''' </summary>
    Private lVersionCheckPeriodicity As String

    ''' <summary>
    ''' URL for retrieveing the information about the latest version.
    ''' </summary>
    Public Property LastVersionInfoURL() As String
        Get
            Return lLastVersionInfoURL
        End Get
        Set(ByVal value As String)
            lLastVersionInfoURL = value
        End Set
    End Property
    ''' <summary>
    ''' URL for downloading latest version form
    ''' </summary>
    Public Property DownloadUpdateFromURL() As String
        Get
            Return lDownloadUpdateFromURL
        End Get
        Set(ByVal value As String)
            lDownloadUpdateFromURL = value
        End Set
    End Property
    ''' <summary>
    ''' Determines periodicity of web update checking. In number of days. "0" means on each start
    ''' </summary>
    Public Property VersionCheckPeriodicity() As String
        Get
            Return lVersionCheckPeriodicity
        End Get
        Set(ByVal value As String)
            lVersionCheckPeriodicity = value
        End Set
    End Property

    ''' <summary>
    ''' Changes only the in-memory values; call SaveSettings afterwards for the defaults to survive
    ''' a restart.
    ''' </summary>
    Public Sub Reset()
        lLastVersionInfoURL = CLASTVERSIONINFURL
        lDownloadUpdateFromURL = CDOWNLOADUPDATEFROMURL
        lVersionCheckPeriodicity = "0"
    End Sub

    ''' <summary>
    ''' Communicates with web site and reads the latest version information from the response headers.
    ''' </summary>
    ''' <param name="LatesMajorVersion">Lates Major Version</param>
    ''' <param name="LatestMinorVersion">Lates Minor Version</param>
    ''' <param name="LatestVersionBuild">Lates Version Build</param>
    ''' <param name="LatestVersionRevision">Lates Version Revision</param>
    ''' <returns>Returns TRUE if successful False if the web site wasn't communicated</returns>
    Public Function VersionInfo(ByRef LatesMajorVersion As String, ByRef LatestMinorVersion As String, ByRef LatestVersionBuild As String, ByRef LatestVersionRevision As String, ByRef WhatsNew As String) As Boolean
        Try
            Dim lHRQ As HttpWebRequest
            Dim lProxy As IWebProxy

            Dim lResponseList As HttpWebResponse
            Dim i As Integer

            ' Uses the address currently held, so a changed LastVersionInfoURL takes effect on the
            ' next call.
            lHRQ = CType(WebRequest.Create(lLastVersionInfoURL), HttpWebRequest)
            ' Authenticates with the current user's credentials both to the server and, below, to
            ' the system-configured proxy.
            lHRQ.Credentials = CredentialCache.DefaultNetworkCredentials
            lProxy = WebRequest.GetSystemWebProxy()
            lProxy.Credentials = CredentialCache.DefaultCredentials
            lHRQ.Proxy = lProxy
            ' Ten seconds, in milliseconds; a timeout throws and ends in the Catch, which returns
            ' False.
            lHRQ.Timeout = 10000
            ' HttpWebRequest throws a WebException for a non-success HTTP status, so reaching the
            ' loop means the server answered successfully.
            lResponseList = CType(lHRQ.GetResponse(), HttpWebResponse)

            ' i starts at zero as an Integer default. Header names are matched case-insensitively
            ' through CompareMethod.Text, so "latestmajorversion" also matches. Headers outside
            ' the five names are ignored, and an output argument whose header is absent keeps
            ' whatever value the caller passed in.
            While i < lResponseList.Headers.Count
                If StrComp(lResponseList.Headers.Keys(i), "LatestMajorVersion", CompareMethod.Text) = 0 Then
                    LatesMajorVersion = Trim(lResponseList.Headers(i))
                ElseIf StrComp(lResponseList.Headers.Keys(i), "LatestMinorVersion", CompareMethod.Text) = 0 Then
                    LatestMinorVersion = Trim(lResponseList.Headers(i))
                ElseIf StrComp(lResponseList.Headers.Keys(i), "LatestVersionBuild", CompareMethod.Text) = 0 Then
                    LatestVersionBuild = Trim(lResponseList.Headers(i))
                ElseIf StrComp(lResponseList.Headers.Keys(i), "LatestVersionRevision", CompareMethod.Text) = 0 Then
                    LatestVersionRevision = Trim(lResponseList.Headers(i))
                ElseIf StrComp(lResponseList.Headers.Keys(i), "WhatsNew", CompareMethod.Text) = 0 Then
                    WhatsNew = Trim(lResponseList.Headers(i))

                End If
                i = i + 1
            End While

            lResponseList.Close()
            ' True only means the server responded; it does not mean any of the five headers were
            ' present.
            Return True
        Catch ex As Exception
            ' Any failure (bad address, network error, timeout, HTTP error) becomes False, and no
            ' detail about the cause is kept.
            Return False
        End Try
    End Function

    Public Function SaveSettings() As Boolean
        Try
            ' SaveSetting stores the values under the application title and the Settings section
            ' in the per-user VB program settings area. The key names DownloadURL and
            ' WebUpdatePeriodicity differ from the property names and must match the ones read in
            ' New.
            SaveSetting(My.Application.Info.Title, "Settings", "LastVersionInfoURL", lLastVersionInfoURL)
            SaveSetting(My.Application.Info.Title, "Settings", "DownloadURL", lDownloadUpdateFromURL)
            SaveSetting(My.Application.Info.Title, "Settings", "WebUpdatePeriodicity", lVersionCheckPeriodicity)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub New()
        ' Each value falls back to its default when its key has not been saved yet; on a first
        ' run, for example, periodicity reads as "0".
        lLastVersionInfoURL = GetSetting(My.Application.Info.Title, "Settings", "LastVersionInfoURL", CLASTVERSIONINFURL)
        lDownloadUpdateFromURL = GetSetting(My.Application.Info.Title, "Settings", "DownloadURL", CDOWNLOADUPDATEFROMURL)
        lVersionCheckPeriodicity = GetSetting(My.Application.Info.Title, "Settings", "WebUpdatePeriodicity", "0")
    End Sub

End Class
