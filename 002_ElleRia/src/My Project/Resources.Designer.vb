'------------------------------------------------------------------------------
' The strongly typed My.Resources for Resources.resx: one read-only String per entry.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property curculture() As String
            Get
                Return ResourceManager.GetString("curculture", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pDialog() As String
            Get
                Return ResourceManager.GetString("pDialog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property filterpdialog() As String
            Get
                Return ResourceManager.GetString("filterpdialog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pleasewaitdots1() As String
            Get
                Return ResourceManager.GetString("pleasewaitdots1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pleasewaitdots2() As String
            Get
                Return ResourceManager.GetString("pleasewaitdots2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pleasewaitdots3() As String
            Get
                Return ResourceManager.GetString("pleasewaitdots3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pleasewaitdots4() As String
            Get
                Return ResourceManager.GetString("pleasewaitdots4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property pleasewaitdots5() As String
            Get
                Return ResourceManager.GetString("pleasewaitdots5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property integrityok() As String
            Get
                Return ResourceManager.GetString("integrityok", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str10() As String
            Get
                Return ResourceManager.GetString("str10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str16() As String
            Get
                Return ResourceManager.GetString("str16", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str54() As String
            Get
                Return ResourceManager.GetString("str54", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str61() As String
            Get
                Return ResourceManager.GetString("str61", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str62() As String
            Get
                Return ResourceManager.GetString("str62", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str67() As String
            Get
                Return ResourceManager.GetString("str67", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str68() As String
            Get
                Return ResourceManager.GetString("str68", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str69() As String
            Get
                Return ResourceManager.GetString("str69", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str70() As String
            Get
                Return ResourceManager.GetString("str70", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str75() As String
            Get
                Return ResourceManager.GetString("str75", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str78() As String
            Get
                Return ResourceManager.GetString("str78", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str84() As String
            Get
                Return ResourceManager.GetString("str84", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str88() As String
            Get
                Return ResourceManager.GetString("str88", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
