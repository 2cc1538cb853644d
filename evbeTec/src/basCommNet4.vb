Module basCommNet4
	Public Sub pSleepDoEvents(ByVal mSec As Long)
		Dim i As Long

		' Sleeps in 10 ms slices and rounds up, so 25 gives three passes (about 30 ms), and zero
		' or less skips the loop.
		For i = 0 To mSec - 1 Step 10
			System.Threading.Thread.Sleep(10)
			System.Windows.Forms.Application.DoEvents()
		Next

	End Sub
	Public Function pURLDecode(strIn As String) As String
		Dim uRLDecode As String
		' If decoding throws, the input is returned unchanged.
		uRLDecode = strIn
		Try
			uRLDecode = System.Net.WebUtility.UrlDecode(strIn)
		Catch ex As Exception

		End Try
		Return uRLDecode
	End Function
End Module
