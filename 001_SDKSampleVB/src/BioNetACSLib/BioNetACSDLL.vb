Imports System.Runtime.InteropServices

Namespace BioNetACSLib
    ''' <summary>
    ''' The scanner's native library: image and feature sizes, the matching algorithm, and the
    ''' device (image capture, LEDs and touch sensor).
    ''' </summary>
    Public Class BioNetACSDLL
        ''' <summary>
        ''' Every declaration below resolves its native library through this one name. Each byte()
        ''' parameter is a blittable array: it is pinned and passed as a pointer to its first
        ''' element, and anything the callee writes lands in the managed array. The callee cannot
        ''' learn an array's length, so the caller must allocate each buffer at its full size.
        ''' </summary>
        Private Const DllName As String = "BioNetACS"

        ''' <summary>
        ''' The stored images are 288 × 352 = 101376 bytes long, one gray byte per pixel, so buffers
        ''' passed as image() need that length.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _GetImgSize() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _GetImgWidth() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _GetImgHeight() As Integer
        End Function
        ''' <summary>
        ''' Feature buffers need this many bytes; the rows stored in the data set carry 792-byte
        ''' features.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _GetFeatSize() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _AlgoInit() As Integer
        End Function
        ''' <summary>
        ''' The chosen level changes how close two features must be to count as a match. In the
        ''' tests, a partly matching touch is refused at level 7 and accepted at level 4.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _PutSecurityLevel(ByVal level As Integer) As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _ExtractFt(ByVal image() As Byte, ByVal feature() As Byte) As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _CompareFt9052vs9052(ByVal one() As Byte, ByVal two() As Byte) As Integer
        End Function
        ''' <summary>
        ''' Takes three captured images and their three feature buffers, and writes a single
        ''' enrolled feature into featOut.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _Enroll_SingleTemplate(ByVal image0() As Byte, ByVal image1() As Byte, ByVal image2() As Byte, ByVal feat0() As Byte, ByVal feat1() As Byte, ByVal feat2() As Byte, ByVal featOut() As Byte) As Integer
        End Function
        ''' <summary>
        ''' Takes the three features from the first round plus three new images, and writes two
        ''' output features.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _Enroll_MultiTemplate(ByVal feat0() As Byte, ByVal feat1() As Byte, ByVal feat2() As Byte, ByVal image3() As Byte, ByVal image4() As Byte, ByVal image5() As Byte, ByVal featOut0() As Byte, ByVal featOut1() As Byte) As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _GetDeviceStatus() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _OpenNetAccessDevice() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _CloseNetAccessDevice() As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _GetNetAccessImage(ByVal image() As Byte) As Integer
        End Function
        ''' <summary>
        ''' Each Boolean is marshalled as a 4-byte BOOL by default, which is the P/Invoke default
        ''' for Boolean.
        ''' </summary>
        <DllImport(DllName)> Public Shared Function _ControlLED(ByVal red As Boolean, ByVal green As Boolean, ByVal blue As Boolean) As Integer
        End Function
        <DllImport(DllName)> Public Shared Function _ControlTOUCH(ByVal isOn As Boolean) As Integer
        End Function
    End Class
End Namespace
