Imports System.Runtime.InteropServices

''' <summary>
''' Groups the Windows GDI and user32 calls used for text drawing, font creation and error
''' reporting. Callers use the public shared wrappers, which accept .NET types such as Color,
''' Rectangle and String and hand the raw API values on to the private Win32API declarations.
''' </summary>
Public Class Win32Util

    ''' <summary>
    ''' Flag values for the options argument of ExtTextOut. Only ETO_CLIPPED is passed, so text is
    ''' cut off at the clip rectangle's edges.
    ''' </summary>
    Private Const ETO_OPAQUE As Int32 = &H2
    Private Const ETO_CLIPPED As Int32 = &H4

    ''' <summary>
    ''' Mode values for SetBkMode. TRANSPARENT leaves the background behind drawn text untouched,
    ''' while OPAQUE fills it with the device context's background color.
    ''' </summary>
    Public Const TRANSPARENT As Int32 = 1
    Public Const OPAQUE As Int32 = 2

    <DllImport("user32.dll", EntryPoint:="LockWindowUpdate")> _
    Private Shared Function LockWindowUpdate(ByVal pFormHandle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Passing True locks redrawing of the given window. Passing False calls the native function
    ''' with IntPtr.Zero, which unlocks whichever window is currently locked, so the handle is
    ''' ignored in that case.
    ''' </summary>
    Public Shared Function LockWindowUpdate(ByVal pFormHandle As IntPtr, ByVal pLockWinUpdate As Boolean) As Boolean
        If pLockWinUpdate Then
            Return LockWindowUpdate(pFormHandle)
        End If
        Return LockWindowUpdate(IntPtr.Zero)

    End Function

    ''' <summary>
    ''' Holds the raw P/Invoke declarations privately so that the wrappers below are the only way
    ''' in. Strings are marshalled as VBByRefStr, by reference, to the ANSI entry points.
    ''' </summary>
    Private Class Win32API

        <DllImport("gdi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function SetBkMode(ByVal hdc As IntPtr, ByVal mode As System.Int32) As Int32
        End Function
        <DllImport("gdi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function SelectObject(ByVal hdc As IntPtr, ByVal hgdiObj As IntPtr) As Int32
        End Function
        <DllImport("gdi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function SetTextColor(ByVal hdc As IntPtr, ByVal color As System.Int32) As Int32
        End Function
        <DllImport("gdi32.dll", EntryPoint:="GetTextExtentPoint32A", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function GetTextExtentPoint32( _
        ByVal hdc As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef str As String, _
        ByVal len As System.Int32, ByRef pSize As gdiSIZE) As Int32
        End Function
        <DllImport("gdi32.dll", EntryPoint:="ExtTextOutA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function ExtTextOut( _
        ByVal hdc As IntPtr, ByVal x As System.Int32, ByVal y As System.Int32, _
        ByVal options As System.Int32, ByRef clip As gdiRECT, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef str As String, ByVal len As System.Int32, ByVal spacings As IntPtr) As Int32
        End Function
        <DllImport("gdi32.dll", EntryPoint:="TextOutA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function TextOut( _
        ByVal hdc As IntPtr, _
        ByVal x As System.Int32, _
        ByVal y As System.Int32, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String, _
        ByVal nCount As Int32) As Int32
        End Function
        <DllImport("user32.dll", EntryPoint:="DrawTextA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function DrawText( _
        ByVal hdc As IntPtr, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpStr As String, _
        ByVal nCount As Int32, ByRef lpRect As gdiRECT, ByVal wFormat As Int32) As Int32
        End Function
        <DllImport("kernel32", EntryPoint:="RtlMoveMemory", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Sub CopyMemory( _
              ByVal pDst As IntPtr, _
              ByVal pSrc As IntPtr, _
              ByVal ByteLen As Long)
        End Sub
        <DllImport("gdi32.dll", EntryPoint:="EnumFontsA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function EnumFonts( _
              ByVal hDC As IntPtr, _
              <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFaceName As String, _
              ByVal lpFontFunc As EnumFontProcDelegate, ByVal lParam As Int32) As Int32
        End Function
        <DllImport("gdi32.dll", EntryPoint:="CreateFontIndirectA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function CreateFontIndirect(ByRef lpLogFont As gdiLOGFONT) As IntPtr
        End Function
        <DllImport("gdi32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function DeleteObject(ByVal handle As IntPtr) As Boolean
        End Function
        '##################################################
        '##################################################
        ' Last error information
        '##################################################
        '##################################################
        <DllImport("kernel32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function GetLastError() As Int32
        End Function

        <DllImport("kernel32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Sub SetLastError(ByVal dwErrCode As Int32)
        End Sub

        <DllImport("kernel32", EntryPoint:="FormatMessageA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
        Public Shared Function FormatMessage(ByVal dwFlags As FormatMessageFlags, ByRef lpSource As Int32, ByVal dwMessageId As Int32, _
            ByVal dwLanguageId As Languages, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpBuffer As String, ByVal nSize As Int32, ByRef Arguments As Int32) As Int32
        End Function

        ' constants for FormatMessage
        <Flags()> _
        Public Enum FormatMessageFlags As Int32
            ''' <summary>
            ''' These carry the Flags attribute so that they can be combined with Or. Only
            ''' FORMAT_MESSAGE_FROM_SYSTEM is passed in this code.
            ''' </summary>
            FORMAT_MESSAGE_ALLOCATE_BUFFER = &H100
            FORMAT_MESSAGE_ARGUMENT_ARRAY = &H2000
            FORMAT_MESSAGE_FROM_HMODULE = &H800
            FORMAT_MESSAGE_FROM_STRING = &H400
            FORMAT_MESSAGE_FROM_SYSTEM = &H1000
            FORMAT_MESSAGE_IGNORE_INSERTS = &H200
            Zero = 0
            FORMAT_MESSAGE_MAX_WIDTH_MASK = &HFF
        End Enum

        ''' <summary>
        ''' Language identifier for FormatMessage. The call below passes 0 (LANG_NEUTRAL), which
        ''' lets the system choose the language of the message.
        ''' </summary>
        Enum Languages As Short
            LANG_NEUTRAL = 0
            SUBLANG_DEFAULT = 1
        End Enum

    End Class
    ''' <summary>
    ''' Callback signature that EnumFonts expects. It is called once per font, and returning nonzero
    ''' continues the enumeration.
    ''' </summary>
    Delegate Function EnumFontProcDelegate(ByVal lpLOGFONT As IntPtr, ByVal lpTextMEtric As IntPtr, ByVal dwFontType As System.Int32, ByVal lpData As System.Int32) As System.Int32

    ''' <summary>
    ''' Field order matches the Win32 RECT layout (left, top, right, bottom). Native code reads the
    ''' fields by position, so reordering them would garble every clip rectangle.
    ''' </summary>
    Private Structure gdiRECT
        Dim Left As Int32
        Dim Top As Int32
        Dim Right As Int32
        Dim Bottom As Int32
    End Structure
    Private Structure gdiSIZE
        Dim cx As Int32
        Dim cy As Int32
    End Structure
    ''' <summary>
    ''' Mirrors the Win32 LOGFONT layout field by field. lfFaceName is stored inline as a fixed
    ''' 32-character buffer rather than as a pointer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure gdiLOGFONT
        Dim lfHeight As Int32
        Dim lfWidth As Int32
        Dim lfEscapement As Int32
        Dim lfOrientation As Int32
        Dim lfWeight As Int32
        Dim lfItalic As Byte
        Dim lfUnderline As Byte
        Dim lfStrikeOut As Byte
        Dim lfCharSet As Byte
        Dim lfOutPrecision As Byte
        Dim lfClipPrecision As Byte
        Dim lfQuality As Byte
        Dim lfPitchAndFamily As Byte
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public lfFaceName As String
    End Structure
    ''' <summary>
    ''' Only height, width and face name are set. Every other LOGFONT field stays at zero. The
    ''' caller owns the returned handle, should release it with DeleteObject after use, and gets
    ''' IntPtr.Zero if creation fails.
    ''' </summary>
    Public Shared Function CreateSystemFont() As IntPtr
        Dim lf As gdiLOGFONT
        lf.lfHeight = 10
        lf.lfWidth = 10
        lf.lfFaceName = "system"
        Return Win32API.CreateFontIndirect(lf)
    End Function
    Public Shared Function DeleteObject(ByVal handle As IntPtr) As Boolean
        Return Win32API.DeleteObject(handle)
    End Function
    Public Shared Sub SetBkMode(ByVal hdc As IntPtr, ByVal mode As System.Int32)
        Win32API.SetBkMode(hdc, mode)
    End Sub
    ''' <summary>
    ''' The handle of the previously selected object that the native call returns is discarded, so
    ''' callers cannot restore it through this wrapper.
    ''' </summary>
    Public Shared Sub SelectObject(ByVal hdc As IntPtr, ByVal handle As IntPtr)
        Win32API.SelectObject(hdc, handle)
    End Sub
    Public Shared Sub SetTextColor(ByVal hdc As IntPtr, ByVal col As System.Drawing.Color)
        ' COLORREF - generates a COLORREF value based
        Dim result As Int32 = col.B * 256 * 256 + col.G * 256 + col.R
        Win32API.SetTextColor(hdc, result)

    End Sub
    ''' <summary>
    ''' The length is passed in .NET characters. A Nothing string throws at str.Length before any
    ''' native call is made.
    ''' </summary>
    Public Shared Function GetTextExtent(ByVal hdc As IntPtr, ByVal str As String) As System.Drawing.Size
        Dim pSize As gdiSIZE
        ' Zeroing the size first means that a failed native call, whose return value is ignored
        ' here, yields an empty Size instead of garbage.
        pSize.cx = 0
        pSize.cy = 0
        Win32API.GetTextExtentPoint32(hdc, str, str.Length, pSize)
        Return New System.Drawing.Size(pSize.cx, pSize.cy)
    End Function
    Public Shared Sub ExtTextOut(ByVal hdc As IntPtr, ByVal x As System.Int32, ByVal y As System.Int32, _
        ByVal clip As System.Drawing.Rectangle, ByVal str As String)
        ' Converts a position-plus-size Rectangle into edge coordinates. For example,
        ' Rectangle(10, 20, 100, 30) becomes Left 10, Top 20, Right 110, Bottom 50.
        Dim rect As gdiRECT
        rect.Top = clip.Top
        rect.Left = clip.Left
        rect.Bottom = clip.Bottom
        rect.Right = clip.Right
        Win32API.ExtTextOut(hdc, x, y, ETO_CLIPPED, rect, str, str.Length, IntPtr.Zero)
    End Sub
    Public Shared Sub TextOut(ByVal hdc As IntPtr, ByVal x As System.Int32, ByVal y As System.Int32, ByVal str As String)
        Win32API.TextOut(hdc, x, y, str, str.Length)
    End Sub
    ''' <summary>
    ''' Draws the text inside the clip rectangle using format 0, which is the default left-aligned,
    ''' top-aligned layout. It returns False on failure. RetError is written only when the caller
    ''' passes a non-Nothing string, so pass "" to receive a message and Nothing to skip formatting
    ''' it.
    ''' </summary>
    Public Shared Function DrawText(ByVal hdc As IntPtr, ByVal x As System.Int32, ByVal y As System.Int32, _
        ByVal clip As System.Drawing.Rectangle, ByVal str As String, ByRef RetError As String) As Boolean

        Dim ErrN As Int32
        Dim ret As Int32
        Dim rect As gdiRECT
        rect.Top = clip.Top
        rect.Left = clip.Left
        rect.Bottom = clip.Bottom
        rect.Right = clip.Right
        ' DrawText returns the height of the drawn text, so 0 is treated as failure.
        ret = Win32API.DrawText(hdc, str, str.Length, rect, 0)
        If ret = 0 Then
            ' Read at once, before any other P/Invoke call. The declaration uses
            ' SetLastError:=True, so this value belongs to the DrawText call.
            ErrN = Err.LastDllError
            If RetError IsNot Nothing Then
                RetError = GetLastDllErrorInfo(ErrN)
            End If
            Return False
        End If
        If RetError IsNot Nothing Then
            ' Clears any earlier message so that a successful call leaves an empty string.
            RetError = ""
        End If
        Return True

    End Function
    ''' <summary>
    ''' Turns a Win32 error code into "Error Code: n, Error Message: text". The system message table
    ''' is the source, and the return value of FormatMessage is not checked.
    ''' </summary>
    Public Shared Function GetLastDllErrorInfo(ErrN As Int32) As String
        ' FormatMessage writes into this caller-supplied buffer of 200 characters, and the 200
        ' passed as nSize must match its length. Trim then strips surrounding whitespace from the
        ' padded result.
        Dim errorText As String = Space(200)
        Dim size As Int32

        Win32API.FormatMessage(Win32API.FormatMessageFlags.FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrN, 0, errorText, 200, size)
        Return "Error Code: " & ErrN.ToString() & ", Error Message: " & errorText.Trim()
    End Function

    ''' <summary>
    ''' Sets the thread's last error to a fixed code and shows the formatted message for that code
    ''' in a message box. The code is passed straight to GetLastDllErrorInfo, so the SetLastError
    ''' call does not affect the text shown.
    ''' </summary>
    Public Shared Sub test()
        Dim errorText As String = Space(200)
        Dim size As Int32
        Dim numErr As Int32 = 2202
        Dim strsb As New Text.StringBuilder()
        Win32API.SetLastError(numErr)
        MsgBox(GetLastDllErrorInfo(numErr))
    End Sub

End Class
