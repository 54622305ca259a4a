''' <summary>
''' Produces small icon images from system DLLs and from files for the user interface. GetSysIcon
''' and GetFileIcon each return one Bitmap copied from a native icon handle, releasing the handle
''' with DestroyIcon after copying, or Nothing when no icon is found. LoadSysIcon walks shell32.dll
''' then url.dll in the Path_System folder, fills Form4.ImageList1, and records in ShellIconSort
''' where the shell32 scan stopped.
''' </summary>
Module Module2
    Private Declare Function ExtractIconEx Lib "shell32.dll" Alias "ExtractIconExA" (ByVal lpszFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As IntPtr, ByRef phIconSmall As IntPtr, ByVal nIcons As Integer) As Integer
    Private Declare Function DestroyIcon Lib "USER32.dll" (ByVal hIcon As IntPtr) As Long '後片付
    Public ShellIconSort As Integer

    Private Declare Function SHGetFileInfo Lib "shell32.dll" _
    Alias "SHGetFileInfo" (ByVal pszPath As String, _
    ByVal dwFileAttributes As Integer, _
    ByRef psfi As SHFILEINFO, _
    ByVal cbFileInfo As Integer, _
    ByVal uFlags As Integer) As IntPtr

    Private Const SHGFI_ICON As Integer = &H100 'アイコン
    Private Const SHGFI_LARGEICON As Integer = &H0 '大きいアイコン
    Private Const SHGFI_SMALLICON As Integer = &H1 '小さいアイコン

    ''' <summary>
    ''' The two strings are fixed inline buffers of 260 and 80 characters, so Marshal.SizeOf gives
    ''' the size SHGetFileInfo expects in cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr '// : icon
        Public iIcon As IntPtr '// : icon index
        Public dwAttributes As Integer '// SFGAO_ flags
        <System.Runtime.InteropServices.MarshalAs( _
          System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
          SizeConst:=260)> _
        Public szDisplayName As String '// 表示名
        <System.Runtime.InteropServices.MarshalAs( _
          System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
          SizeConst:=80)> _
        Public szTypeName As String '// 種類
    End Structure

    ''' <summary>
    ''' Returns the small icon at Send_Index in shell32.dll as a Bitmap; ToBitmap copies the image,
    ''' so both native handles can be destroyed right after. An index with no icon, or an exception,
    ''' gives Nothing.
    ''' </summary>
    Public Function GetSysIcon(ByVal Send_Index As Integer) As Bitmap

        Dim BigIcon As IntPtr
        Dim SmallIcon As IntPtr

        Dim Path_File As String

        Dim Ret As Bitmap = Nothing

        Path_File = FolderNameChange(Path_System, "A") & "shell32.dll"

        Try
            ExtractIconEx(Path_File, Send_Index, BigIcon, SmallIcon, 1)
            If BigIcon = IntPtr.Zero AndAlso SmallIcon = IntPtr.Zero Then
                GoTo ErrorCatch
            Else
                Ret = Icon.FromHandle(SmallIcon).ToBitmap()
                DestroyIcon(SmallIcon)
                DestroyIcon(BigIcon)
            End If
        Catch

        End Try

ErrorCatch:
        GetSysIcon = Ret

    End Function

    Public Function GetFileIcon(ByVal Send_FileFullPath As String) As Bitmap

        Dim Ret As Bitmap = Nothing
        Dim IconHandle As IntPtr
        Dim shfi As SHFILEINFO = New SHFILEINFO()

        ' The flags ask for a small icon handle in shfi.hIcon; a zero return means nothing was
        ' found.
        IconHandle = SHGetFileInfo(Send_FileFullPath, _
                                  0, _
                                  shfi, _
                      System.Runtime.InteropServices.Marshal.SizeOf( _
                                  shfi), _
                                  SHGFI_ICON Or SHGFI_SMALLICON)
        If Not (IconHandle.Equals(IntPtr.Zero)) Then
            '取り出したハンドルからアイコンを作成する
            Dim myIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(shfi.hIcon)


            Ret = myIcon.ToBitmap()
            DestroyIcon(shfi.hIcon)
        End If

        GetFileIcon = Ret

    End Function

    ''' <summary>
    ''' Collects small icons in order: shell32 index 0, then 1 up to 500 until the first index with
    ''' no icon, then url.dll indices 0 to 20 until a gap. Large handles are destroyed at once. A
    ''' failure at index 0 still lets the scan continue from index 1.
    ''' </summary>
    Public Sub LoadSysIcon()   '//Expand icon

        Dim BigIcon As IntPtr
        Dim SmallIcon As IntPtr

        Dim Path_File As String
        Dim MaxDataCount As Integer = 0
        Dim i As Integer
        Dim IconSize As Size = New Size(16, 16)

        Dim SysIconArray(0) As Icon

        Dim SearchIcon As Icon

        Path_File = Nothing

        Try
            Path_File = FolderNameChange(Path_System, "A") & "shell32.dll"

            ExtractIconEx(Path_File, 0, BigIcon, SmallIcon, 1)
            If BigIcon = IntPtr.Zero AndAlso SmallIcon = IntPtr.Zero Then
                GoTo ErrorCatch
            Else
                DestroyIcon(BigIcon)
                SearchIcon = Icon.FromHandle(SmallIcon)
                IconSize = SearchIcon.Size
                SysIconArray(MaxDataCount) = SearchIcon
                MaxDataCount += 1
            End If
        Catch

        End Try

ErrorCatch:
        Try
            For i = 1 To 500
                BigIcon = IntPtr.Zero
                SmallIcon = IntPtr.Zero
                ExtractIconEx(Path_File, i, BigIcon, SmallIcon, 1)
                If BigIcon = IntPtr.Zero AndAlso SmallIcon = IntPtr.Zero Then
                    GoTo ErrorCatch2
                Else
                    DestroyIcon(BigIcon)
                    SearchIcon = Icon.FromHandle(SmallIcon)
                    ReDim Preserve SysIconArray(MaxDataCount)
                    SysIconArray(MaxDataCount) = SearchIcon
                    MaxDataCount += 1
                End If
            Next
        Catch

        End Try

ErrorCatch2:
        ' After a gap, i is one past the last shell32 icon found: icons at 0 to 305 give 306. A
        ' full run leaves 501, and an exception leaves the failing index.
        ShellIconSort = i

        Try
            Path_File = FolderNameChange(Path_System, "A") & "url.dll"

            For i = 0 To 20
                BigIcon = IntPtr.Zero
                SmallIcon = IntPtr.Zero
                ExtractIconEx(Path_File, i, BigIcon, SmallIcon, 1)
                If BigIcon = IntPtr.Zero AndAlso SmallIcon = IntPtr.Zero Then
                    GoTo ErrorCatch3
                Else
                    DestroyIcon(BigIcon)
                    SearchIcon = Icon.FromHandle(SmallIcon)
                    ReDim Preserve SysIconArray(MaxDataCount)
                    SysIconArray(MaxDataCount) = SearchIcon
                    MaxDataCount += 1
                End If
            Next
        Catch

        End Try

ErrorCatch3:
        ' Starts at slot 1, so the icon in slot 0 is not added; its handle is destroyed all the
        ' same. Each icon is added before its handle is destroyed.
        For i = 1 To MaxDataCount - 1
            'ここから作成成功
            Form4.ImageList1.Images.Add(SysIconArray(i))
            ' With shell32 index 0 loaded, image-list position n holds shell32 icon n+1, and the
            ' url.dll icons follow the last shell32 one.
            DestroyIcon(SysIconArray(i).Handle)
        Next
        If MaxDataCount > 0 Then DestroyIcon(SysIconArray(0).Handle)

    End Sub

End Module
