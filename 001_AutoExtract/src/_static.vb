' Holds program-wide settings and shared state, then starts the program. main places the main form
' at the bottom-right corner of its screen's working area, runs the message loop on it, and then
' cleans up. Module fields are shared, so all code in the program sees the same values.
Option Strict Off
Option Explicit On 
Module _static
    Friend backupCopies = 10
    Friend passwordVar As String
    Friend folderwarning = True
    Public updateAvailable As Boolean
    Public onlineCheck As Boolean
    Public productBrief = "Real-time backup solution"
    Public VersionMajor = 1
    Public VersionMinor = 0
    Public VersionRevision = 0
    Public VersionBuild = "040605"
    Public updateServer = "http://www.vendor.example/updater/vendor.update"
    Public UpdateID = "AutoBackup"
    Public Const scramble1 = "Omega"
    Public Const scramble2 = "Neutral"
    Public Const scramble3 = "Raw"
    Public Const scramble4 = "Hydrogan"
    Public Const scramble5 = "Oxygen"
    Public Const scrambleKey = "AB1"
    Public Const productTag = "AB"
    Public productURL = "http://www.vendor.example/productDisplay.asp?id=95"
    Public productOrderURL = "https://secure.shareit.com/shareit/checkout.html?PRODUCT[YOUR_PRODUCT_ID]=1&stylefrom=YOUR_PRODUCT_ID&currencies=USD"
    Public secureMe1 As New security
    Friend mainForm As New AutoBackup
    Friend quit = False
    ''' <summary>
    ''' A comma list ending in As Object makes every name here Object.
    ''' </summary>
    Friend SaveToFolder, backUpLeading, intCounter, prepList, prepCount, lastAction As Object
    Public programReady As Boolean = False
    Public LicencedTo, company, serialNumber As Object
    <STAThread()> _
    Sub main()
        ' For example, a 1920x1040 working area and a 300x200 form give location (1620, 840).
        Dim screenBounds As Rectangle = Screen.GetWorkingArea(mainForm)
        mainForm.Location = New Point(screenBounds.Right - mainForm.Width, screenBounds.Bottom - mainForm.Height)
        Application.Run(mainForm)
        ' Application.Run returns only after the message loop ends, so this cleanup runs after the
        ' main form has closed.
        mainForm.NotifyIconEx.Remove()
        mainForm.Dispose()
    End Sub
End Module
