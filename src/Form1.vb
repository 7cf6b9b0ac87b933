' Shows video frames captured from one port of a four-port card in four picture boxes. Load
' initializes every port and builds the callback delegate. Start stops all ports, registers the
' callback on the chosen port, sets its formats and channel mask, then starts capture. For each
' frame, CallBackProc wraps the frame buffer in the shared bmp field and sends WM_Bmp to the form.
' DefWndProc then shows bmp in the box picked by the port's status bits.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class Form1
    Inherits System.Windows.Forms.Form

    Const Port_Per_Card As Integer = 4
    ''' <summary>
    ''' Bytes per pixel, sent to Set_Color_Format and used for the bitmap stride: a 640-pixel-wide
    ''' frame gives a stride of 640 * 3 = 1920 bytes.
    ''' </summary>
    Dim Byte_Pixel As Byte = 3
    ''' <summary>
    ''' Overwritten at each start: format combo index 0 gives &amp;H2, any other index gives
    ''' &amp;H3.
    ''' </summary>
    Dim Video_Format As Byte = &H3

    Dim PortNo As Int16 = 0
    ''' <summary>
    ''' Written by CallBackProc and read by DefWndProc, so it carries each frame between the two.
    ''' </summary>
    Dim bmp As Bitmap = Nothing
    Dim Status As Int32

    ''' <summary>
    ''' Captured in Load so CallBackProc can address the form without touching its controls.
    ''' </summary>
    Dim m_handle As IntPtr
    Dim DrawBuffer As IntPtr = IntPtr.Zero
    Dim m_width As Int32 = 0
    Dim m_height As Int32 = 0

    Dim Int_Count As UInteger
    ''' <summary>
    ''' Held in a field so the delegate stays reachable while it is registered with the capture
    ''' calls.
    ''' </summary>
    Dim mycallback As AngeloRTV.CallBack

    ''' <summary>
    ''' Equal to the Win32 WM_USER base, so it does not clash with system messages.
    ''' </summary>
    Const WM_Bmp As Integer = &H400

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_Bmp
                textBox_C.Text = Int_Count.ToString()

                AngeloRTV.AngeloRTV_Get_Int_Status(PortNo, Status)

                ' Only the lowest set bit among bits 1 to 4 picks a box: Status = &H6 sets bits 1
                ' and 2 and shows the frame in pictureBox1 only.
                If ((Status >> 1) And &H1) = 1 Then
                    ' Disposes the box's previous image unless it is the same bmp object.
                    If pictureBox1.Image IsNot bmp AndAlso pictureBox1.Image IsNot Nothing Then pictureBox1.Image.Dispose()
                    pictureBox1.Image = bmp
                    pictureBox1.Width = bmp.Width
                    pictureBox1.Height = bmp.Height
                ElseIf ((Status >> 2) And &H1) = 1 Then
                    If pictureBox2.Image IsNot bmp AndAlso pictureBox2.Image IsNot Nothing Then pictureBox2.Image.Dispose()
                    pictureBox2.Image = bmp
                    pictureBox2.Width = bmp.Width
                    pictureBox2.Height = bmp.Height
                ElseIf ((Status >> 3) And &H1) = 1 Then
                    If pictureBox3.Image IsNot bmp AndAlso pictureBox3.Image IsNot Nothing Then pictureBox3.Image.Dispose()
                    pictureBox3.Image = bmp
                    pictureBox3.Width = bmp.Width
                    pictureBox3.Height = bmp.Height
                ElseIf ((Status >> 4) And &H1) = 1 Then
                    If pictureBox4.Image IsNot bmp AndAlso pictureBox4.Image IsNot Nothing Then pictureBox4.Image.Dispose()
                    pictureBox4.Image = bmp
                    pictureBox4.Width = bmp.Width
                    pictureBox4.Height = bmp.Height
                End If

            Case Else
                MyBase.DefWndProc(m)
        End Select

    End Sub

    ''' <summary>
    ''' Counts the frame and refreshes m_width and m_height before building the bitmap. SendMessage
    ''' returns only after DefWndProc has handled WM_Bmp.
    ''' </summary>
    Public Sub CallBackProc(ByVal BufferAddress As IntPtr, ByVal PortNo As Int16)
        Dim Buf_Addr As IntPtr = IntPtr.Zero
        Dim Size As Int32 = 0

        Int_Count += 1
        AngeloRTV.AngeloRTV_Get_Frame(PortNo, Buf_Addr, m_width, m_height, Size)
        bmp = New Bitmap(m_width, m_height, m_width * Byte_Pixel, PixelFormat.Format24bppRgb, BufferAddress)

        SendMessage(m_handle, WM_Bmp, 0, 0)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim port_tmp As Int16

        m_handle = Me.Handle()

        comboBox_port.SelectedIndex = 0
        comboBox_channel.SelectedIndex = 0
        comboBox_format.SelectedIndex = 0
        radioButton_callback.Select()

        For port_tmp = 0 To Port_Per_Card - 1
            AngeloRTV.AngeloRTV_Initial(port_tmp)
        Next

        mycallback = New AngeloRTV.CallBack(AddressOf CallBackProc)
    End Sub

    Private Sub button_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button_stop.Click
        AngeloRTV.AngeloRTV_Capture_Stop(PortNo)
    End Sub

    Private Sub button_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button_start.Click
        Dim chan As Int16 = 1
        Dim port_tmp As Int32

        ' The port combo index is used directly as the port number, 0 to 3.
        PortNo = comboBox_port.SelectedIndex

        ' Channel index n gives a mask of the lowest n + 1 bits, so index 2 gives 7 (bits 0 to 2).
        Select Case comboBox_channel.SelectedIndex
            Case 0
                chan = 1
            Case 1
                chan = 3
            Case 2
                chan = 7
            Case 3
                chan = 15
        End Select

        Int_Count = 0
        ' Every port is stopped, not just the selected one, so only one port is capturing at a
        ' time.
        For port_tmp = 0 To Port_Per_Card - 1
            AngeloRTV.AngeloRTV_Capture_Stop(port_tmp)
        Next

        ' Clears any earlier registration before setting the delegate again, so repeated starts
        ' leave a single callback.
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, Nothing)
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, mycallback)

        If comboBox_format.SelectedIndex = 0 Then
            Video_Format = &H2
        Else
            Video_Format = &H3
        End If

        AngeloRTV.AngeloRTV_Set_Color_Format(PortNo, Byte_Pixel)
        AngeloRTV.AngeloRTV_Set_Video_Format(PortNo, Video_Format)
        AngeloRTV.AngeloRTV_Set_Image_Config(PortNo, AngeloRTV.IMAGE_CONFIG.IMAGE_SRC_LEN, 0)
        AngeloRTV.AngeloRTV_Select_Channel(PortNo, chan)
        AngeloRTV.AngeloRTV_Capture_Start(PortNo, -1)
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim port_tmp As Int16

        For port_tmp = 0 To Port_Per_Card - 1
            AngeloRTV.AngeloRTV_Capture_Stop(port_tmp)
            AngeloRTV.AngeloRTV_Close(port_tmp)
        Next
        ' Only the port of the most recent start has its callback cleared.
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, Nothing)
    End Sub
End Class
