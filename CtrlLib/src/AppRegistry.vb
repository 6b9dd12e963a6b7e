' Manages registration state for numbered features by pairing file handling with native routines
' in PLCLib.dll. An install file and a registry file live in a per-user application-data folder
' built by MakeCodeDirectory. CheckCode validates the install file first and passes the time value
' it yields into the registry-file check. It then compares the two code pairs and sets the native
' flag. GetInstallCode and WriteRegistryCode expose and accept the codes as hex text, while
' RemoveCodeFile deletes both files and leaves the install code in a hidden read-only file that
' GetRemoveCode reads back.
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Class AppRegistry
    ''' <summary>
    ''' Numbers passed as num to IsRegistered and SetRegistry.
    ''' </summary>
    Public Const NUM_RESERVE0 As Integer = 0
    Public Const NUM_DBG_SPT As Integer = 1
    Public Const NUM_DEV_LOG As Integer = 2
    Public Const NUM_DEV_EDIT As Integer = 3
    Public Const NUM_EVT_LOG As Integer = 4
    Public Const NUM_RESERVE5 As Integer = 5
    Public Const NUM_RESERVE6 As Integer = 6
    Public Const NUM_RESERVE7 As Integer = 7

    Private Const INSTALL_CODE As String = "ins.bin"
    Private Const REGISTRY_CODE As String = "reg.bin"
    Private Const UNREGISTRY_CODE As String = "unreg"

    ''' <summary>
    ''' The Integer results of these native calls are used directly as conditions, so any non-zero
    ''' value counts as success.
    ''' </summary>
    Private Declare Function IsRegistered Lib "PLCLib.dll" (ByVal num As Integer) As Integer
    Private Declare Sub SetRegistry Lib "PLCLib.dll" (ByVal num As Integer, ByVal flag As Integer)
    Private Declare Sub SetConfirmFlag Lib "PLCLib.dll" (ByVal flag As Integer)
    Private Declare Function MakeInstallFile Lib "PLCLib.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal path As String, ByVal dt As Long, ByVal tick As Integer) As Integer
    Private Declare Function CheckInstallFile Lib "PLCLib.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal path As String, ByVal dt As Long, ByRef c1 As Integer, ByRef c2 As Integer, ByRef t As Integer) As Integer
    Private Declare Function CheckRegistryFile Lib "PLCLib.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal path As String, ByVal t As Integer, ByRef c1 As Integer, ByRef c2 As Integer) As Integer
    Private Declare Function CompareCode Lib "PLCLib.dll" (ByVal c1 As Integer, ByVal c2 As Integer, ByVal r1 As Integer, ByVal r2 As Integer) As Integer
    Private Declare Function WriteRegistryFile Lib "PLCLib.dll" (<MarshalAs(UnmanagedType.LPStr)> ByVal path As String, ByVal t As Integer, ByRef code As Byte) As Integer

    ''' <summary>
    ''' Converts the Boolean to the 1 or 0 that the native overload expects.
    ''' </summary>
    Public Shared Sub SetConfirmFlag(ByVal flag As Boolean)
        If flag Then SetConfirmFlag(1) Else SetConfirmFlag(0)
    End Sub
    ''' <summary>
    ''' Reads only the native flag for num; unlike CheckCode it touches no files.
    ''' </summary>
    Public Shared Function IsOk(ByVal num As Integer) As Boolean
        If IsRegistered(num) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' With flag True, an already set native flag skips the file checks. Otherwise the flag is
    ''' cleared first, so every failure path below leaves num unregistered.
    ''' </summary>
    Public Shared Function CheckCode(ByVal num As Integer, ByVal flag As Boolean) As Boolean
        If flag AndAlso IsRegistered(num) Then Return True
        SetRegistry(num, 0)
        Dim DirPath As String, InstPath As String, RegPath As String
        Dim icode1 As Integer, icode2 As Integer, itime As Integer
        Dim rcode1 As Integer, rcode2 As Integer, rtime As Integer
        ' An empty result means the folder could not be created, and every method treats that as
        ' failure.
        DirPath = MakeCodeDirectory()
        If DirPath = "" Then Return False
        InstPath = System.IO.Path.Combine(DirPath, INSTALL_CODE)
        RegPath = System.IO.Path.Combine(DirPath, REGISTRY_CODE)
        ' A missing or unverifiable install file is replaced with a fresh one and the call fails,
        ' so registration can only succeed against an install file that already existed.
        If System.IO.File.Exists(InstPath) Then
            If Not CheckInstallFile(InstPath, icode1, icode2, itime) Then
                MakeInstallFile(InstPath)
                Return False
            End If
        Else
            MakeInstallFile(InstPath)
            Return False
        End If
        ' itime comes from the install file check, which is why that check has to run first. The
        ' flag is set only when the registry file validates against that value and both code pairs
        ' match.
        If System.IO.File.Exists(RegPath) Then
            If CheckRegistryFile(RegPath, itime, rcode1, rcode2) Then
                If CompareCode(icode1, icode2, rcode1, rcode2) Then
                    SetRegistry(num, 1)
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns an empty string when the folder, the file or the check fails.
    ''' </summary>
    Public Shared Function GetInstallCode() As String
        Dim DirPath As String, InstPath As String
        Dim ic1 As String, ic2 As String, t As Integer
        Dim icode1 As Integer, icode2 As Integer, itime As Integer
        DirPath = MakeCodeDirectory()
        If DirPath = "" Then Return ""
        InstPath = System.IO.Path.Combine(DirPath, INSTALL_CODE)
        If System.IO.File.Exists(InstPath) Then
            If Not CheckInstallFile(InstPath, icode1, icode2, itime) Then Return ""
        Else
            Return ""
        End If
        ' Each code becomes eight upper-case hex digits split in half, so icode1 = &H1234ABCD and
        ' icode2 = -1 give "1234-ABCD-FFFF-FFFF"; negative values appear in two's complement.
        ic1 = icode1.ToString("X8")
        ic1 = ic1.Substring(0, 4) & "-" & ic1.Substring(4)

        ic2 = icode2.ToString("X8")
        ic2 = ic2.Substring(0, 4) & "-" & ic2.Substring(4)

        Return ic1 & "-" & ic2
    End Function
    ''' <summary>
    ''' The code must start with 16 hex characters; any characters after them are ignored.
    ''' </summary>
    Public Shared Function WriteRegistryCode(ByVal code As String) As Boolean
        Dim icode1 As Integer, icode2 As Integer, itime As Integer
        Dim codeData(7) As Byte, i As Integer
        Dim DirPath As String, InstPath As String, RegPath As String

        DirPath = MakeCodeDirectory()
        If DirPath = "" Then Return False
        InstPath = System.IO.Path.Combine(DirPath, INSTALL_CODE)
        RegPath = System.IO.Path.Combine(DirPath, REGISTRY_CODE)
        Try
            ' Byte i comes from characters 2i and 2i+1, so "0A1B2C3D4E5F6071" gives &H0A, &H1B and
            ' so on. A shorter string or a non-hex pair raises an exception, which is turned into
            ' the error box.
            For i = 0 To 7
                codeData(i) = Byte.Parse(code.Substring(i * 2, 2), System.Globalization.NumberStyles.HexNumber)
            Next
        Catch ex As Exception
            MessageBox.Show("入力した登録コードが不正です。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' The registry file is written with the time value read from the install file, the same
        ' value CheckCode later hands to CheckRegistryFile.
        If Not CheckInstallFile(InstPath, icode1, icode2, itime) Then Return False
        ' Passing codeData(0) ByRef gives the native routine a reference to the first of the eight
        ' bytes.
        If WriteRegistryFile(RegPath, itime, codeData(0)) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' True only when num is registered in this process and both code files are still present; the
    ''' version dialog uses this to decide whether removal is offered.
    ''' </summary>
    Public Shared Function RemoveAvailable(ByVal num As Integer) As Boolean
        Dim DirPath As String, InstPath As String, RegPath As String
        If IsOk(num) Then
            DirPath = MakeCodeDirectory()
            If DirPath = "" Then Return False
            InstPath = System.IO.Path.Combine(DirPath, INSTALL_CODE)
            RegPath = System.IO.Path.Combine(DirPath, REGISTRY_CODE)
            If System.IO.File.Exists(InstPath) AndAlso _
                System.IO.File.Exists(RegPath) Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Shared Function RemoveCodeFile(ByVal num As Integer) As Boolean
        Dim DirPath As String, InstPath As String, RegPath As String, UnregPath As String
        Dim Code As String
        DirPath = MakeCodeDirectory()
        If DirPath = "" Then Return False
        InstPath = System.IO.Path.Combine(DirPath, INSTALL_CODE)
        RegPath = System.IO.Path.Combine(DirPath, REGISTRY_CODE)
        UnregPath = System.IO.Path.Combine(DirPath, UNREGISTRY_CODE)
        ' The install code is read before the deletions because GetInstallCode needs the install
        ' file that is about to be removed.
        Code = GetInstallCode()
        If Code = "" Then Return False
        File.Delete(InstPath)
        File.Delete(RegPath)
        File.Delete(UnregPath)
        ' The saved install code is what GetRemoveCode returns after removal.
        Try
            System.IO.File.WriteAllText(UnregPath, Code, Encoding.Default)
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim fi As New FileInfo(UnregPath)
            ' Attributes are added with Or, so existing ones are kept. A failure here reports
            ' False even though the file was already written.
            fi.Attributes = fi.Attributes Or FileAttributes.Hidden Or FileAttributes.ReadOnly
            fi = Nothing
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Returns the first line of the removal file, or an empty string when the folder or file is
    ''' missing, the file is empty, or reading fails.
    ''' </summary>
    Public Shared Function GetRemoveCode() As String
        Dim DirPath As String, UnregPath As String
        Dim data() As String, code As String
        DirPath = MakeCodeDirectory()
        If DirPath = "" Then Return ""
        UnregPath = System.IO.Path.Combine(DirPath, UNREGISTRY_CODE)
        If Not System.IO.File.Exists(UnregPath) Then Return ""
        Try
            data = System.IO.File.ReadAllLines(UnregPath)
            code = data(0)
        Catch ex As Exception
            code = ""
        End Try
        Return code
    End Function

    ''' <summary>
    ''' Builds ApplicationData\CompanyName\ProductName from the application's metadata and creates
    ''' it when absent; an empty string signals that creation failed.
    ''' </summary>
    Private Shared Function MakeCodeDirectory() As String
        Dim dir As String = System.IO.Path.Combine( _
                            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _
                            Application.CompanyName)
        dir = System.IO.Path.Combine(dir, Application.ProductName)
        If Not System.IO.Directory.Exists(dir) Then
            Try
                System.IO.Directory.CreateDirectory(dir)
            Catch ex As Exception
                dir = ""
            End Try
        End If
        Return dir
    End Function
    ''' <summary>
    ''' The same DateTime goes to the native routine as binary and is then set as the file's
    ''' creation time, so CheckInstallFile can later recover that value from the file system.
    ''' </summary>
    Private Shared Function MakeInstallFile(ByVal path As String) As Boolean
        Dim dt As DateTime = DateTime.Now
        Dim tick As Integer = System.Environment.TickCount
        If MakeInstallFile(path, dt.ToBinary(), tick) Then
            System.IO.File.SetCreationTime(path, dt)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reads the file's creation time and passes it, via ToBinary, to the native check; any
    ''' exception is reported as False.
    ''' </summary>
    Private Shared Function CheckInstallFile(ByVal path As String, ByRef code1 As Integer, ByRef code2 As Integer, ByRef t As Integer) As Boolean
        Try
            Dim dt As DateTime = System.IO.File.GetCreationTime(path)
            If CheckInstallFile(path, dt.ToBinary(), code1, code2, t) Then
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function
End Class
