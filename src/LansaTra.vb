''' <summary>
''' Holds process-wide registration, activation and pricing state as public module fields that any
''' code in the program can read or set without an instance. It also supplies one helper that
''' downloads a URL to a local file through the Windows URL moniker API. That helper clears the
''' WinINet cache entry for the URL before and after fetching, so each call retrieves a fresh copy
''' and leaves no cached one behind.
''' </summary>
Module 通用声明
    Public CustomRegSum As Integer = 0 '注册码几用
    Public VLD As Boolean '客户认证是否通过
    Public RegWordList() As Boolean   '该注册码已激活所有的类型
    Public RegPPTList() As Boolean   '该注册码已激活所有的类型
    Public RegPdfList() As Boolean   '该注册码已激活所有的类型
    Public RegTxtList() As Boolean   '该注册码已激活所有的类型
    Public RegExcelList() As String   '该注册码已激活所有的类型
    Public VIPVld As Boolean '高端客户认证是否通过,这是专有的VIP客户
    ''' <summary>
    ''' A return of zero (S_OK) means the file was written; any other HRESULT means the download
    ''' failed.
    ''' </summary>
    Private Declare Function URLDownloadToFile Lib "urlmon" Alias "URLDownloadToFileA" (ByVal pCaller As IntPtr, ByVal szURL As String, ByVal szFileName As String, ByVal dwReserved As Integer, ByVal lpfnCB As IntPtr) As Integer
    Private Declare Function DeleteUrlCacheEntry Lib "wininet" Alias "DeleteUrlCacheEntryA" (ByVal lpszUrlName As String) As Long
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
    Public Const AppTitle As String = "LansaTra" '软件名
    Public TotalPrice As Long
    Public RegStr As String
    Public OffLine As Boolean 'True 是离线版本，无法获取Chrg文件路径 'false 是在线
    Public StrDir As String
    Public RegDTType As Integer = 0 '注册码类别
    Public SysTempPath As String
    Public HasBeenCrk As Boolean    '判断用户是否已经修改过系统时间
    Public ChrgPath As String
    Public Const MiniSum As Integer = 28
    Public CurDate As DateTime
    Public ChangeReg As Boolean
    Public Const HostUrl As String = "http://downloads.vendor.example/downs/"

    Public Const HomeUrl As String = "http://www.vendor.example/"

    Public CustTotal As Double
    Public CustRegType As Integer = 0
    Public Const MonPrice As Integer = 38 '包月
    Public Const HalfYearPrice As Integer = 98 '半年
    Public Const FullYearPrice As Integer = 124 '全年
    Public Const LongPrice As Integer = 998 '永久
    Public HasRegStr As String
    Public MDTPpr As String
    Public HasRegHere As Boolean '标识此处认证过了
    ''' <summary>
    ''' 下载文件到本地
    ''' </summary>
    Public Function mDownloadFile(ByVal url As String, ByVal LocalFilename As String) As Boolean
        ' Cleared first so the download cannot be served from a stale cached copy; this call comes
        ' before On Error Resume Next, so an exception here still propagates to the caller.
        Call DeleteUrlCacheEntry(url)
        On Error Resume Next
        Dim lngRetVal As Integer = -1 'a call that faults leaves it non-zero, a failed download
        lngRetVal = URLDownloadToFile(0, url, LocalFilename, 0, 0)
        ' Only S_OK counts as success; the local file itself is not checked afterward.
        If lngRetVal = 0 Then
            mDownloadFile = True
        Else
            mDownloadFile = False
        End If
        ' Removed again so the fetched content does not stay in the cache.
        Call DeleteUrlCacheEntry(url)
    End Function
End Module
