' The strongly typed access to Resources.resx (My.Resources.Name), as the VB resource generator
' writes it.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BelriZo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ProblemWasFound() As String
            Get
                Return ResourceManager.GetString("ProblemWasFound")
            End Get
        End Property

        Friend ReadOnly Property MoreInformation() As String
            Get
                Return ResourceManager.GetString("MoreInformation")
            End Get
        End Property

        Friend ReadOnly Property Mod_ErrMsgTitle() As String
            Get
                Return ResourceManager.GetString("Mod_ErrMsgTitle")
            End Get
        End Property

        Friend ReadOnly Property Mod_ErrMsgMsg() As String
            Get
                Return ResourceManager.GetString("Mod_ErrMsgMsg")
            End Get
        End Property

        Friend ReadOnly Property Mod_vbDoubleLine() As String
            Get
                Return ResourceManager.GetString("Mod_vbDoubleLine")
            End Get
        End Property

        Friend ReadOnly Property eurm() As String
            Get
                Return ResourceManager.GetString("eurm")
            End Get
        End Property

        Friend ReadOnly Property wins() As String
            Get
                Return ResourceManager.GetString("wins")
            End Get
        End Property

        Friend ReadOnly Property losss() As String
            Get
                Return ResourceManager.GetString("losss")
            End Get
        End Property

        Friend ReadOnly Property mappErro() As String
            Get
                Return ResourceManager.GetString("mappErro")
            End Get
        End Property

        Friend ReadOnly Property LerErro() As String
            Get
                Return ResourceManager.GetString("LerErro")
            End Get
        End Property

        Friend ReadOnly Property Nocontent() As String
            Get
                Return ResourceManager.GetString("Nocontent")
            End Get
        End Property

        Friend ReadOnly Property TextUK() As String
            Get
                Return ResourceManager.GetString("TextUK")
            End Get
        End Property

        Friend ReadOnly Property Mod_MsgTitle_Info() As String
            Get
                Return ResourceManager.GetString("Mod_MsgTitle_Info")
            End Get
        End Property

        Friend ReadOnly Property Lab_Aim() As String
            Get
                Return ResourceManager.GetString("Lab_Aim")
            End Get
        End Property

        Friend ReadOnly Property txtc() As String
            Get
                Return ResourceManager.GetString("txtc")
            End Get
        End Property

        Friend ReadOnly Property mainsales() As String
            Get
                Return ResourceManager.GetString("mainsales")
            End Get
        End Property

        Friend ReadOnly Property lblOverallAlbumSales() As String
            Get
                Return ResourceManager.GetString("lblOverallAlbumSales")
            End Get
        End Property

        Friend ReadOnly Property NominsuficMoney() As String
            Get
                Return ResourceManager.GetString("NominsuficMoney")
            End Get
        End Property

        Friend ReadOnly Property Mustinputvalue() As String
            Get
                Return ResourceManager.GetString("Mustinputvalue")
            End Get
        End Property

        Friend ReadOnly Property Mod_Price_300() As String
            Get
                Return ResourceManager.GetString("Mod_Price_300")
            End Get
        End Property

        Friend ReadOnly Property Lab_Weight() As String
            Get
                Return ResourceManager.GetString("Lab_Weight")
            End Get
        End Property

        Friend ReadOnly Property Lab_Produce() As String
            Get
                Return ResourceManager.GetString("Lab_Produce")
            End Get
        End Property

        Friend ReadOnly Property Lab_OnlyTwentySongs() As String
            Get
                Return ResourceManager.GetString("Lab_OnlyTwentySongs")
            End Get
        End Property

        Friend ReadOnly Property Lab_NeedsUser() As String
            Get
                Return ResourceManager.GetString("Lab_NeedsUser")
            End Get
        End Property

        Friend ReadOnly Property Lab_MaxEx() As String
            Get
                Return ResourceManager.GetString("Lab_MaxEx")
            End Get
        End Property

        Friend ReadOnly Property Lab_Deleted() As String
            Get
                Return ResourceManager.GetString("Lab_Deleted")
            End Get
        End Property

        Friend ReadOnly Property Lab_BitCad() As String
            Get
                Return ResourceManager.GetString("Lab_BitCad")
            End Get
        End Property

        Friend ReadOnly Property ExceptionInner() As String
            Get
                Return ResourceManager.GetString("ExceptionInner")
            End Get
        End Property

        Friend ReadOnly Property ExceptionError() As String
            Get
                Return ResourceManager.GetString("ExceptionError")
            End Get
        End Property

    End Module

End Namespace
