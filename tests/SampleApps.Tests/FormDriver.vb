Imports System.Drawing.Imaging
Imports System.Reflection
Imports System.Runtime.InteropServices

' The forms share one message loop and one working folder, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the program's forms as the menu does and works their toolbar, map and links the way a
''' user's clicks reach them: through the controls' own event methods.
''' </summary>
Public Module FormDriver

    ''' <summary>Works from the folder the start command runs in, so that ..\sampledata resolves.</summary>
    Public Sub UseProgramFolder()
        Dim folder As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.Directory.Exists(IO.Path.Combine(folder.FullName, "004_SampleApps"))
            folder = folder.Parent
        Loop
        Environment.CurrentDirectory = IO.Path.Combine(folder.FullName, "004_SampleApps", "src")
    End Sub

    Public Function Open(Of T As {Form, New})() As T
        UseProgramFolder()
        Dim form As New T
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Private Sub Raise(ByVal Target As Control, ByVal MethodName As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, New Object() {Args})
    End Sub

    Public Sub ClickTool(ByVal Bar As ToolBar, ByVal Text As String)
        For Each button As ToolBarButton In Bar.Buttons
            If button.Text = Text Then
                Raise(Bar, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
                Return
            End If
        Next
    End Sub

    Public Sub MouseDownAt(ByVal Map As Control, ByVal X As Integer, ByVal Y As Integer)
        Raise(Map, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0))
    End Sub

    Public Sub MouseMoveAt(ByVal Map As Control, ByVal X As Integer, ByVal Y As Integer)
        Raise(Map, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, X, Y, 0))
    End Sub

    Private mOwner As Form
    Private mOpened As Form
    Private mLink As LinkLabel

    ''' <summary>Closes, and keeps, any form open beside the owner.</summary>
    Private Sub CloseOpenedForm(ByVal sender As Object, ByVal e As EventArgs)
        Dim forms(Application.OpenForms.Count - 1) As Form
        CType(Application.OpenForms, ICollection).CopyTo(forms, 0)
        For Each f As Form In forms
            If f IsNot mOwner Then
                mOpened = f
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Runs an action that opens a modal form and returns that form, closing it again.</summary>
    Public Function FormOpenedWhile(ByVal Owner As Form, ByVal Action As Action) As Form
        mOwner = Owner
        mOpened = Nothing
        Dim timer As New Timer
        timer.Interval = 100
        AddHandler timer.Tick, AddressOf CloseOpenedForm
        timer.Start()
        Action()
        timer.Stop()
        Return mOpened
    End Function

    Private Sub ClickLink()
        Raise(mLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(mLink.Links(0)))
    End Sub

    ''' <summary>Clicks a link and returns the form it opened, closing that form again.</summary>
    Public Function FormOpenedBy(ByVal Link As LinkLabel) As Form
        mLink = Link
        Return FormOpenedWhile(Link.FindForm(), AddressOf ClickLink)
    End Function

    ''' <summary>How many pixels of the image have exactly this colour.</summary>
    Public Function CountOf(ByVal Image As Image, ByVal Colour As Color) As Integer
        Dim map As Bitmap = CType(Image, Bitmap)
        Dim data As BitmapData = map.LockBits(New Rectangle(0, 0, map.Width, map.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim values(map.Width * map.Height - 1) As Integer
        Marshal.Copy(data.Scan0, values, 0, values.Length)
        map.UnlockBits(data)
        Dim count As Integer = 0
        For Each value As Integer In values
            If value = Colour.ToArgb() Then count += 1
        Next
        Return count
    End Function

    ''' <summary>How many pixels of this colour lie in a box of the image (the box is clipped to it).</summary>
    Public Function CountIn(ByVal Image As Image, ByVal Box As Rectangle, ByVal Colour As Color) As Integer
        Dim map As Bitmap = CType(Image, Bitmap)
        Box.Intersect(New Rectangle(0, 0, map.Width, map.Height))
        Dim count As Integer = 0
        For x As Integer = Box.Left To Box.Right - 1
            For y As Integer = Box.Top To Box.Bottom - 1
                If map.GetPixel(x, y).ToArgb() = Colour.ToArgb() Then count += 1
            Next
        Next
        Return count
    End Function

End Module
