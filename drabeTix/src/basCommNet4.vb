' Waits in short slices while pumping UI messages, and URL-decodes text, keeping the input if
' decoding throws.
Imports System.Threading
Module basCommNet4
    Public Sub pSleepDoEvents(ByVal mSec As Long)
        Dim i As Long

        ' mSec 25 gives passes at 0, 10 and 20, so about 30 ms.
        For i = 0 To mSec - 1 Step 10
            Thread.Sleep(10)
            Application.DoEvents()
        Next
    End Sub
    Public Function pURLDecode(ByVal strIn As String) As String
        pURLDecode = strIn

        Try
            pURLDecode = System.Net.WebUtility.UrlDecode(strIn)
        Catch ex As Exception

        End Try

    End Function
End Module
