' The strongly typed access to ResourceStrings.resx (My.Resources.ResourceStrings.Name), as the VB resource generator
' writes it.
Namespace My.Resources

    Friend Module ResourceStrings

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BelriZo.ResourceStrings", GetType(ResourceStrings).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OutOfFiveText() As String
            Get
                Return ResourceManager.GetString("OutOfFiveText")
            End Get
        End Property

        Friend ReadOnly Property OutOfTenText() As String
            Get
                Return ResourceManager.GetString("OutOfTenText")
            End Get
        End Property

        Friend ReadOnly Property TotalText() As String
            Get
                Return ResourceManager.GetString("TotalText")
            End Get
        End Property

        Friend ReadOnly Property AchievementsText() As String
            Get
                Return ResourceManager.GetString("AchievementsText")
            End Get
        End Property

        Friend ReadOnly Property UnsavedSettingsText() As String
            Get
                Return ResourceManager.GetString("UnsavedSettingsText")
            End Get
        End Property

        Friend ReadOnly Property CompanyCreatedText() As String
            Get
                Return ResourceManager.GetString("CompanyCreatedText")
            End Get
        End Property

        Friend ReadOnly Property DismissCeoText() As String
            Get
                Return ResourceManager.GetString("DismissCeoText")
            End Get
        End Property

        Friend ReadOnly Property HireCeoText() As String
            Get
                Return ResourceManager.GetString("HireCeoText")
            End Get
        End Property

        Friend ReadOnly Property ShareOfferText() As String
            Get
                Return ResourceManager.GetString("ShareOfferText")
            End Get
        End Property

        Friend ReadOnly Property CompanyLaunchText() As String
            Get
                Return ResourceManager.GetString("CompanyLaunchText")
            End Get
        End Property

        Friend ReadOnly Property SoldCompanyText() As String
            Get
                Return ResourceManager.GetString("SoldCompanyText")
            End Get
        End Property

        Friend ReadOnly Property AdvertisementCreatedText() As String
            Get
                Return ResourceManager.GetString("AdvertisementCreatedText")
            End Get
        End Property

        Friend ReadOnly Property FinancialEventText() As String
            Get
                Return ResourceManager.GetString("FinancialEventText")
            End Get
        End Property

        Friend ReadOnly Property StartProductDevelopmentEventText() As String
            Get
                Return ResourceManager.GetString("StartProductDevelopmentEventText")
            End Get
        End Property

        Friend ReadOnly Property BankSwitchText() As String
            Get
                Return ResourceManager.GetString("BankSwitchText")
            End Get
        End Property

        Friend ReadOnly Property CourageCalmText() As String
            Get
                Return ResourceManager.GetString("CourageCalmText")
            End Get
        End Property

        Friend ReadOnly Property OpponentFireText() As String
            Get
                Return ResourceManager.GetString("OpponentFireText")
            End Get
        End Property

        Friend ReadOnly Property OpponentPrText() As String
            Get
                Return ResourceManager.GetString("OpponentPrText")
            End Get
        End Property

        Friend ReadOnly Property FailCeoText() As String
            Get
                Return ResourceManager.GetString("FailCeoText")
            End Get
        End Property

        Friend ReadOnly Property KearnReputationText() As String
            Get
                Return ResourceManager.GetString("KearnReputationText")
            End Get
        End Property

        Friend ReadOnly Property KearnFreebieText() As String
            Get
                Return ResourceManager.GetString("KearnFreebieText")
            End Get
        End Property

        Friend ReadOnly Property ViciousLinkText() As String
            Get
                Return ResourceManager.GetString("ViciousLinkText")
            End Get
        End Property

        Friend ReadOnly Property InvestmentChancePass() As String
            Get
                Return ResourceManager.GetString("InvestmentChancePass")
            End Get
        End Property

        Friend ReadOnly Property InvestmentChanceFail() As String
            Get
                Return ResourceManager.GetString("InvestmentChanceFail")
            End Get
        End Property

        Friend ReadOnly Property LoanBankcruptText() As String
            Get
                Return ResourceManager.GetString("LoanBankcruptText")
            End Get
        End Property

        Friend ReadOnly Property StockPlummetText() As String
            Get
                Return ResourceManager.GetString("StockPlummetText")
            End Get
        End Property

    End Module

End Namespace
