Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public shotNumber As Integer

    Dim status As String
    Dim hotkey As Integer

    '
    ' BitBlt dwRop constants
    '
    Private Const SRCCOPY = &HCC0020
    '
    ' Device Parameters for GetDeviceCaps()
    '
    Private Const VERTRES = 10
    Private Const HORZRES = 8
    '
    ' GDI Function Declarations
    '
    Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer
    Private Declare Function CreateCompatibleDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function CreateCompatibleBitmap Lib "GDI32" (ByVal hDC As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Private Declare Function SelectObject Lib "GDI32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function BitBlt Lib "GDI32" (ByVal desthDC As Integer, ByVal destX As Integer, ByVal destY As Integer, ByVal destW As Integer, ByVal destH As Integer, ByVal srchDC As Integer, ByVal srcX As Integer, ByVal srcY As Integer, ByVal op As Integer) As Integer
    Private Declare Function DeleteDC Lib "GDI32" (ByVal hDC As Integer) As Integer
    Private Declare Function DeleteObject Lib "GDI32" (ByVal hObj As Integer) As Integer

    '
    ' BitBlt helper class variables
    '
    Private oBackground As Bitmap 'as background of memory bmp
    '
    ' Variables
    '
    Private FW As Integer 'Screen width
    Private FH As Integer 'Screen height
    '


    Protected Sub CaptureScreen()
        Dim SourceID As Integer 'desktop DC to get info/data from
        Dim DestID As Integer 'this forms DC to paste info/data to
        Dim Mempic As Integer 'bitmap holder
        Dim OldPic As Integer 'bitmap holder
        SourceID = CreateDC("DISPLAY", "", "", "") 'set to native display driver
        DestID = CreateCompatibleDC(SourceID)
        FW = GetDeviceCaps(SourceID, HORZRES) 'get screenwidth
        FH = GetDeviceCaps(SourceID, VERTRES) 'get screenheight
        Mempic = CreateCompatibleBitmap(SourceID, FW, FH) 'create bitmap of screen (height/width)
        OldPic = SelectObject(DestID, Mempic) 'put bmp into API
        ' The screen DC is copied from 0,0 into the memory bitmap.
        BitBlt(DestID, 0, 0, FW, FH, SourceID, 0, 0, SRCCOPY) 'do actual copy here
        ' The old bitmap must be selected back before DeleteDC, so Mempic is released from the
        ' memory DC and can be used on its own.
        Mempic = SelectObject(DestID, OldPic)
        DeleteDC(SourceID)
        DeleteDC(DestID)
        ' Create a .NET Bitmap from the API bitmap, releasing the one from the last capture
        If oBackground IsNot Nothing Then oBackground.Dispose()
        oBackground = Bitmap.FromHbitmap(New IntPtr(Mempic))
        ' This must stay after FromHbitmap, because the GDI handle is still needed until the .NET
        ' Bitmap exists.
        DeleteObject(Mempic)

        Dim fullname As String
        ' Example: "Screenshoot" & 0 & ".jpg" gives "Screenshoot0.jpg". A relative name lands in
        ' the current directory.
        fullname = filename.Text & shotNumber & ".jpg"
        oBackground.Save(fullname, Imaging.ImageFormat.Jpeg)
        ' This only runs if Save returned without throwing. The count starts at 0 on each run.
        shotNumber = shotNumber + 1
        If status = "Activated" Then
            If cbeep.Checked = True Then
                Beep()
            End If

        End If
    End Sub

    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vkey As Integer) As Short
    Private Sub checkkeypress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkkeypress.Tick
        txtstatus.Text = status
        ' The timer always ticks, but while a key or name is being set no capture happens.
        If status = "Activated" Then
            ' -32767 is &H8001: the key is down now and was pressed since the last poll. A held
            ' key reads -32768, so one press gives one capture.
            If GetAsyncKeyState(hotkey) = -32767 Then
                Call CaptureScreen()
                PictureBox1.Image = oBackground
            End If
        End If

    End Sub

    Private Sub btnhide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnhide.Click
        Me.WindowState = FormWindowState.Minimized
        Me.Hide()
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPreview lets the form see keys before the focused control does.
        If status = "settingkey" Then
            ' Asc of the upper-cased character is used as the virtual-key code, which matches for
            ' letters, digits and space. For example, "a" becomes "A", which is 65.
            hotkey = Asc(Char.ToUpper(e.KeyChar))
            status = If(mactivate.Visible, "Deactivated", "Activated")
            MsgBox(e.KeyChar)
            txthotkey.Text = "Key: " & e.KeyChar
            setname.Enabled = True
        End If
    End Sub

    Private Sub setkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setkey.Click
        status = "settingkey"
        ' This is disabled so that naming and key setting cannot overlap.
        setname.Enabled = False
    End Sub

    Private Sub setname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setname.Click
        ' The same button toggles. The second click ends naming and resumes capturing, unless the
        ' tray menu deactivated it.
        If status = "settingname" Then
            status = If(mactivate.Visible, "Deactivated", "Activated")
            filename.Enabled = False
            setkey.Enabled = True
            setname.Text = "Set filename"
        Else
            status = "settingname"
            filename.Enabled = True
            setkey.Enabled = False
            setname.Text = "Done"
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The space key, matching the "Key: Spc" label below.
        hotkey = Keys.Space
        Me.trayicon.Icon = Me.Icon
        ' Hidden once Load is over, as Show makes the form visible after Load.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
        status = "Activated"
        Me.trayicon.Text = "Elrinix Shooter" & " | " & status
        txthotkey.Text = "Key: Spc"
    End Sub

    Private Sub mexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mexit.Click
        ' The tray icon goes first: left to its finalizer, it keeps Mono from ending the process.
        trayicon.Dispose()
        Application.Exit()
    End Sub

    Private Sub msettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msettings.Click
        Me.Show()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub mdeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mdeactivate.Click
        status = "Deactivated"
        mactivate.Text = "Activate"
        mdeactivate.Visible = False
        mactivate.Visible = True
        trayicon.Text = "Elrinix Shooter" & " | " & status
    End Sub

    Private Sub mactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mactivate.Click
        status = "Activated"
        mdeactivate.Visible = True
        mactivate.Visible = False
        trayicon.Text = "Elrinix Shooter" & " | " & status
    End Sub

End Class
