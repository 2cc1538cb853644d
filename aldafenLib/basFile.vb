Namespace Global.aldafenLib
    ''' <summary>
    ''' Paths, file names and the program's own name.
    ''' </summary>
    Public Module basFile

        ''' <summary>
        ''' The program's settings folder, Galratec\&lt;program name&gt; in the user's application data.
        ''' It is created when missing.
        ''' </summary>
        Public Function pGetPath2GalratecAppSettingExeRoute() As String
            Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Galratec", pGetApp2RouteExecuteName())
            IO.Directory.CreateDirectory(strPath)
            Return strPath
        End Function

        Public Function pAdd_PathFileNet(ByVal strPath As String, ByVal strFile As String) As String
            Return IO.Path.Combine(strPath, strFile)
        End Function

        Public Function pAdd_PathFile(ByVal strPath As String, ByVal strFile As String) As String
            Return pAdd_PathFileNet(strPath, strFile)
        End Function

        ''' <summary>
        ''' The program's file name, such as drabeTix.exe.
        ''' </summary>
        Public Function pGetAppExeName() As String
            Return IO.Path.GetFileName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        End Function

        ''' <summary>
        ''' The program's name without extension, such as drabeTix.
        ''' </summary>
        Public Function pGetApp2RouteExecuteName() As String
            Return IO.Path.GetFileNameWithoutExtension(pGetAppExeName())
        End Function

        Public Function pChk_File(ByVal strFile As String) As eRetCode
            If IO.File.Exists(strFile) Then Return eRetCode.ok
            Return eRetCode.failed
        End Function

        ''' <summary>
        ''' Opens the path through the shell: a program starts, a folder or document opens.
        ''' </summary>
        Public Sub pOpenExplorer(ByVal strPath As String)
            Process.Start(strPath)
        End Sub

        ''' <summary>
        ''' The extension without its dot: "mdb" for C:\work\a.mdb.
        ''' </summary>
        Public Function pGetFileName2ExtendNameNet(ByVal strFile As String) As String
            Return IO.Path.GetExtension(strFile).TrimStart("."c)
        End Function

        ''' <summary>
        ''' The file name with its extension: "a.mdb" for C:\work\a.mdb.
        ''' </summary>
        Public Function pGetFilePathName2FileNameNet(ByVal strFile As String) As String
            Return IO.Path.GetFileName(strFile)
        End Function

        ''' <summary>
        ''' Replaces each character that a file name may not hold with "_".
        ''' </summary>
        Public Function pReplaceInvalidCharA(ByVal strName As String) As String
            For Each chrInvalid As Char In IO.Path.GetInvalidFileNameChars()
                strName = strName.Replace(chrInvalid, "_"c)
            Next
            Return strName
        End Function

    End Module
End Namespace
