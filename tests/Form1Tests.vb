Imports System.Threading

''' <summary>
''' Drives Form1 as a user does, with the card's stand-in answering: each test shows its own
''' window, sets the boxes, clicks and pumps messages until the result shows.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh window, and Dispose
    ''' closes it.
    ''' </summary>
    Private ReadOnly form As New Channel_Ext.Form1

    Public Sub New()
        form.Show()
        Pump(100)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' Searches nested controls too and takes the first match; an unknown name throws
        ' IndexOutOfRangeException and a wrong T throws InvalidCastException.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Pump(ByVal milliseconds As Integer)
        ' A condition that never holds makes WaitFor run to its deadline, so the form keeps
        ' handling messages for the whole time.
        WaitFor(Function() False, milliseconds)
    End Sub

    ''' <summary>Pumps the window's messages until the condition holds or the time is up.</summary>
    Private Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        ' The loop body runs at least once, so even a zero wait handles queued messages and tests
        ' the condition once.
        Dim deadline As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop While Date.Now < deadline
        Return False
    End Function

    Private Function Count() As Integer
        Dim value As Integer = 0
        ' TryParse leaves value at 0 for empty or non-numeric text, so Count reads 0 before the
        ' first interrupt instead of throwing.
        Integer.TryParse(Find(Of TextBox)("textBox_C").Text, value)
        Return value
    End Function

    Private Sub StartCapture(ByVal channelIndex As Integer, ByVal formatIndex As Integer)
        Find(Of ComboBox)("comboBox_channel").SelectedIndex = channelIndex
        Find(Of ComboBox)("comboBox_format").SelectedIndex = formatIndex
        ' PerformClick runs the click handler at once, but frames arrive later, so the rise is
        ' awaited with messages pumped.
        Find(Of Button)("button_start").PerformClick()
        Assert.True(WaitFor(Function() Count() > 0), "Interrupt Count never rose")
    End Sub

    <Theory>
    <InlineData(0, 640, 480)>
    <InlineData(1, 768, 576)>
    Public Sub StartShowsEachSelectedChannelInItsOwnBoxAtTheFormatsSize(ByVal formatIndex As Integer, ByVal width As Integer, ByVal height As Integer)
        StartCapture(1, formatIndex)
        Dim box1 As PictureBox = Find(Of PictureBox)("pictureBox1")
        Dim box2 As PictureBox = Find(Of PictureBox)("pictureBox2")

        Assert.True(WaitFor(Function() box1.Image IsNot Nothing AndAlso box2.Image IsNot Nothing), "a channel's box got no frame")
        For Each box As PictureBox In {box1, box2}
            Assert.Equal(New Size(width, height), box.Image.Size)
            ' Both the bitmap and the box itself must match the format, e.g. format index 1 gives
            ' 768 by 576.
            Assert.Equal(New Size(width, height), box.Size)
        Next
        Assert.Null(Find(Of PictureBox)("pictureBox3").Image)
        Assert.Null(Find(Of PictureBox)("pictureBox4").Image)
        Dim seen As Integer = Count()
        ' A second rise shows capture keeps running rather than stopping after the first frames.
        Assert.True(WaitFor(Function() Count() > seen), "Interrupt Count stopped rising")
        ' A box releases the frame that a newer one replaces; a released Bitmap has no width.
        Dim shown As Image = box1.Image
        Assert.True(WaitFor(Function() box1.Image IsNot shown), "box 1 got no newer frame")
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
    End Sub

    <Fact>
    Public Sub StopStopsTheCount()
        StartCapture(0, 0)
        Find(Of Button)("button_stop").PerformClick()
        ' The pause lets frames already queued before the stop be counted, so they do not break
        ' the comparison below.
        Pump(200)
        Dim stopped As Integer = Count()
        Pump(500)
        Assert.Equal(stopped, Count())
    End Sub

    <Fact>
    Public Sub ClosingWhileCapturingStopsTheFrames()
        StartCapture(3, 1)
        form.Close()
        Pump(200)
        ' Int_Count is read by reflection, because after Close the form's text box can no longer
        ' be relied on to show it.
        Dim frames As Reflection.FieldInfo = GetType(Channel_Ext.Form1).GetField("Int_Count", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim closed As Object = frames.GetValue(form)
        Pump(500)
        Assert.True(form.IsDisposed)
        ' GetValue returns the value boxed, and Assert.Equal compares the two boxes by value.
        Assert.Equal(closed, frames.GetValue(form))
    End Sub

    <Fact>
    Public Sub PortTextThatIsNoItemStartsNothing()
        ' Typed text that is no item leaves no item selected; Mono's Text setter alone keeps it.
        Find(Of ComboBox)("comboBox_port").SelectedIndex = -1
        Find(Of ComboBox)("comboBox_port").Text = "x"
        Find(Of Button)("button_start").PerformClick()
        Pump(500)
        ' An empty box shows that no capture started, since a started one writes a count.
        Assert.Equal("", Find(Of TextBox)("textBox_C").Text)
    End Sub
End Class
