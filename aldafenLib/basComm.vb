Namespace Global.aldafenLib
    ''' <summary>
    ''' Common values and conversions shared by the programs.
    ''' </summary>
    Public Module basComm

        Public Enum eRetCode
            failed = 0
            ok = 1
        End Enum

        ''' <summary>
        ''' eGet loads a setting, eSave writes it.
        ''' </summary>
        Public Enum eGetSave
            eGet = 0
            eSave = 1
        End Enum

        ''' <summary>
        ''' The last return code, shared by the callers.
        ''' </summary>
        Public pRetVal As eRetCode = eRetCode.ok

        ''' <summary>
        ''' The value as text. Nothing and DBNull give strDefault. The two flags are passed False
        ''' by every caller and change nothing.
        ''' </summary>
        Public Function pIn2String(ByVal objValue As Object, ByVal bolFlag1 As Boolean, ByVal strDefault As String, ByVal bolFlag2 As Boolean) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return strDefault
            Return objValue.ToString()
        End Function

        ''' <summary>
        ''' The value as a number. Nothing, DBNull, empty text and text that is no number give 0.
        ''' </summary>
        Public Function pIn2Number(ByVal objValue As Object) As Double
            Dim dblValue As Double = 0
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return 0
            If TypeOf objValue Is String Then
                If Double.TryParse(CStr(objValue).Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblValue) Then Return dblValue
                Return 0
            End If
            Try
                Return Convert.ToDouble(objValue, Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' ok only for a dotted IPv4 address such as 127.0.0.1; host names are refused.
        ''' </summary>
        Public Function pIsIpAddress(ByVal strHost As String) As eRetCode
            Dim strParts() As String = strHost.Split("."c)
            If strParts.Length <> 4 Then Return eRetCode.failed
            For Each strPart As String In strParts
                If strPart.Length = 0 OrElse strPart.Length > 3 Then Return eRetCode.failed
                For Each chrDigit As Char In strPart
                    If chrDigit < "0"c OrElse chrDigit > "9"c Then Return eRetCode.failed
                Next
                If CInt(strPart) > 255 Then Return eRetCode.failed
            Next
            Return eRetCode.ok
        End Function

        ''' <summary>
        ''' Pads the text with spaces on the right to intLength characters.
        ''' </summary>
        Public Function pAddRightSpace(ByVal strValue As String, ByVal intLength As Integer) As String
            Return strValue.PadRight(intLength)
        End Function

        ''' <summary>
        ''' Replaces control characters (CR, LF, tab and the like) with a space, so the text fits in
        ''' one catalog field. Quotes are left alone. Every caller passes mode 0.
        ''' </summary>
        Public Function pReplaceDbInvalidChar(ByVal strValue As String, ByVal intMode As Integer) As String
            Dim sb As New System.Text.StringBuilder(strValue.Length)
            For Each chrValue As Char In strValue
                If Char.IsControl(chrValue) Then sb.Append(" "c) Else sb.Append(chrValue)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' The program's version, all four parts. Every caller passes True.
        ''' </summary>
        Public Function pGetAppVersion(ByVal bolFull As Boolean) As String
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End Function

        Public Function pGetUserName() As String
            Return Environment.UserName
        End Function

        Public Function pGetComputerName() As String
            Return Environment.MachineName
        End Function

    End Module
End Namespace
