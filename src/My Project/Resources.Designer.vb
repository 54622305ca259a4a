'------------------------------------------------------------------------------
' Strongly typed access to My Project/Resources.resx. The bitmaps are blank placeholders for the
' missing art (Resources/blank.png).
'------------------------------------------------------------------------------
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ChainCopy2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property anime_stop() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_stop")
            End Get
        End Property

        Friend ReadOnly Property anime_start1() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start1")
            End Get
        End Property

        Friend ReadOnly Property anime_start2() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start2")
            End Get
        End Property

        Friend ReadOnly Property anime_start3() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start3")
            End Get
        End Property

        Friend ReadOnly Property anime_start4() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start4")
            End Get
        End Property

        Friend ReadOnly Property anime_start5() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start5")
            End Get
        End Property

        Friend ReadOnly Property anime_start6() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start6")
            End Get
        End Property

        Friend ReadOnly Property anime_start7() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start7")
            End Get
        End Property

        Friend ReadOnly Property anime_start8() As System.Drawing.Bitmap
            Get
                Return GetBitmap("anime_start8")
            End Get
        End Property

        Friend ReadOnly Property arrow1() As System.Drawing.Bitmap
            Get
                Return GetBitmap("arrow1")
            End Get
        End Property
    End Module
End Namespace
