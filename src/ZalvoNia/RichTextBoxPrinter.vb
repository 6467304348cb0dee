Option Compare Text
'Richtext box print helper functions


Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


''' <summary>
''' Prints the rich text box contents through the control's own EM_FORMATRANGE rendering, one
''' page per call.
''' </summary>
Public Class RichTextBoxPrinter
#Region "C API Stuff"
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Structure CHARRANGE
        Public cpMin As Integer
        Public cpMax As Integer
    End Structure

    Private Structure FORMATRANGE
        Public hdc As IntPtr
        Public hdcTarget As IntPtr
        Public rc As RECT
        Public rcPage As RECT
        Public chrg As CHARRANGE
    End Structure

    Private Const WM_USER As Integer = &H400
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57
    ''' <summary>
    ''' EM_FORMATRANGE takes twips, while PrintPageEventArgs bounds are in hundredths of an
    ''' inch. A 100 margin becomes 1440.
    ''' </summary>
    Private Const Hundredth2Twips As Double = 14.4
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function

#End Region

#Region "Printing"
    ''' <summary>
    ''' charFrom is this page's first character on entry and the next page's start on return.
    ''' True means more pages remain.
    ''' </summary>
    Public Shared Function Print(ByVal box As RichTextBox, ByRef charFrom As Integer, ByVal e As PrintPageEventArgs) As Boolean

        Dim charTo As Integer = 0
        Dim chrg As CHARRANGE

        Dim isKeepLastHeaderFooter As Boolean = False

        Dim pageRect As RECT

        ' Empty text prints nothing and reports no further pages.
        If box.Text.Length = 0 Then
            Return False
        End If

        Dim fmt As FORMATRANGE
        Dim hdc As IntPtr = e.Graphics.GetHdc()
        fmt.hdc = hdc
        fmt.hdcTarget = hdc

        fmt.rc.Top = Convert.ToInt32(e.MarginBounds.Top * Hundredth2Twips)  ''top margin-header
        fmt.rc.Bottom = Convert.ToInt32(e.MarginBounds.Bottom * Hundredth2Twips)
        fmt.rc.Left = Convert.ToInt32(e.MarginBounds.Left * Hundredth2Twips)
        fmt.rc.Right = Convert.ToInt32(e.MarginBounds.Right * Hundredth2Twips)

        fmt.rcPage.Top = Convert.ToInt32(e.PageBounds.Top * Hundredth2Twips)
        fmt.rcPage.Bottom = Convert.ToInt32(e.PageBounds.Bottom * Hundredth2Twips)
        fmt.rcPage.Left = Convert.ToInt32(e.PageBounds.Left * Hundredth2Twips)
        fmt.rcPage.Right = Convert.ToInt32(e.PageBounds.Right * Hundredth2Twips)

        fmt.chrg.cpMin = charFrom

        ' InStr is 1-based and returns 0 when no form feed follows. The page then runs to the
        ' end of the text.
        charTo = InStr(charFrom + 1, box.Text, vbFormFeed)
        If charTo > 0 Then
            isKeepLastHeaderFooter = True
            fmt.chrg.cpMax = charTo - 2
        Else
            fmt.chrg.cpMax = box.TextLength
        End If

        ' A nonzero wParam makes the control render, not just measure.
        Dim wpar As IntPtr = New IntPtr(1)
        Dim lpar As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(fmt))
        Marshal.StructureToPtr(fmt, lpar, False)

        Dim res As IntPtr = SendMessage(box.Handle, EM_FORMATRANGE, wpar, lpar)

        Dim lres As New Int32
        ' This is read straight after SendMessage, before another API call can overwrite the
        ' last error.
        lres = Marshal.GetLastWin32Error

        ' The buffer and device context are freed before the possible throw, so a failure
        ' leaks neither.
        Marshal.FreeCoTaskMem(lpar)
        e.Graphics.ReleaseHdc(hdc)

        If (res = IntPtr.Zero) Then
            Throw New ApplicationException(String.Format("Printing failed, error code={0}", lres))
        End If

        If isKeepLastHeaderFooter = True Then
            'Recover the last page where the header and footer are inclued in the second páge. So so do not add 5 position, after formatting.
            'There is a Loop for next pages, so the footer of the last página should skipped and resume in the second page
            charFrom = charTo + 5
        Else
            ' The result is the index of the first character that did not fit, so the next
            ' page resumes there.
            charFrom = res.ToInt32
        End If

        Return (charFrom < box.TextLength)
    End Function
#End Region
End Class
