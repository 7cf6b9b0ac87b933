Imports System.Runtime.InteropServices

''' <summary>
''' Declarations of the capture card's driver, AngeloRTV.dll. Each function returns the driver's
''' status code.
''' </summary>
Public Class AngeloRTV

    ''' <summary>
    ''' Called by the driver for each frame, with the frame's buffer and the port.
    ''' </summary>
    Public Delegate Sub CallBack(ByVal BufferAddress As IntPtr, ByVal PortNo As Int16)

    ''' <summary>
    ''' Backed by Int32 so it marshals as a 32-bit value; with no explicit values IMAGE_SRC_LEN is
    ''' 0, and that ordinal is what the driver gets as ConfigIndex.
    ''' </summary>
    Public Enum IMAGE_CONFIG As Int32
        IMAGE_SRC_LEN
    End Enum

    ''' <summary>
    ''' Each declaration uses the default DllImport calling convention and takes the port as Int16,
    ''' the same type the driver hands back to CallBack.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Initial(ByVal PortNo As Int16) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Close(ByVal PortNo As Int16) As Int32
    End Function

    ''' <summary>
    ''' The marshalled function pointer does not keep the delegate alive, so the caller has to hold
    ''' its own reference to CallBackFunc for as long as the driver may call it.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Set_Callback(ByVal PortNo As Int16, ByVal CallBackFunc As CallBack) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Set_Color_Format(ByVal PortNo As Int16, ByVal ColorFormat As Byte) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Set_Video_Format(ByVal PortNo As Int16, ByVal VideoFormat As Byte) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Set_Image_Config(ByVal PortNo As Int16, ByVal ConfigIndex As IMAGE_CONFIG, ByVal Value As Int32) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Select_Channel(ByVal PortNo As Int16, ByVal ChannelMask As Int32) As Int32
    End Function

    ''' <summary>
    ''' Captures Count frames; -1 captures until AngeloRTV_Capture_Stop.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Capture_Start(ByVal PortNo As Int16, ByVal Count As Int32) As Int32
    End Function

    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Capture_Stop(ByVal PortNo As Int16) As Int32
    End Function

    ''' <summary>
    ''' Status comes back through ByRef, apart from the function's own return code.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Get_Int_Status(ByVal PortNo As Int16, ByRef Status As Int32) As Int32
    End Function

    ''' <summary>
    ''' BufferAddress points into unmanaged memory, so frame bytes have to be copied out, up to
    ''' Size, before managed code can use them.
    ''' </summary>
    <DllImport("AngeloRTV.dll")> Shared Function AngeloRTV_Get_Frame(ByVal PortNo As Int16, ByRef BufferAddress As IntPtr, ByRef Width As Int32, ByRef Height As Int32, ByRef Size As Int32) As Int32
    End Function
End Class
