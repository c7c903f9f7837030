Partial Public NotInheritable Class User_BookTour
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Until assigned, this holds Date.MinValue, which is midnight on 1 January 0001. AddDays with
    ''' any negative number on it throws ArgumentOutOfRangeException. Subtracting it from a
    ''' present-day date gives a span of over 700,000 days rather than an error.
    ''' </summary>
    Private BaseDate As Date
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so .Length, .Trim or .ToUpper on
    ''' them throws NullReferenceException until assigned.
    ''' </summary>
    Private _tourName As String
    ''' <summary>
    ''' Like _tourName this starts as Nothing. VB's = operator treats Nothing and "" as equal, so If
    ''' _tourSubject = "" is True before assignment, while _tourSubject.Length still throws.
    ''' </summary>
    Private _tourSubject As String
    ''' <summary>
    ''' This starts at the same Date.MinValue as BaseDate, so _tourEndDate - BaseDate is a zero
    ''' TimeSpan until either is set. Once both are set, .Days counts whole days and leaves out the
    ''' start: the 1st to the 10th of a month gives 9, and the 1st at 18:00 to the 10th at 09:00
    ''' gives 8, because .Days truncates.
    ''' </summary>
    Private _tourEndDate As Date
    ''' <summary>
    ''' While this is Nothing, passing it as a key to a Dictionary's Item, ContainsKey or
    ''' TryGetValue throws ArgumentNullException rather than reporting a missing key.
    ''' </summary>
    Private SelectedKey As String
    ''' <summary>
    ''' To copy a nullable CheckBox.IsChecked into a plain Boolean, use
    ''' IsChecked.GetValueOrDefault(), which maps Nothing to False. Assigning IsChecked directly
    ''' converts through .Value and throws when it is Nothing.
    ''' </summary>
    Private _firstOptionOn As Boolean
    ''' <summary>
    ''' A Boolean has no third state, so False here looks the same whether the option was declined
    ''' or never asked about.
    ''' </summary>
    Private _hasSupport As Boolean
    Private _hasMerchandisers As Boolean
    ''' <summary>
    ''' VB checks integer overflow by default, and Int32 + Int32 is computed as Int32 before it is
    ''' widened. For example, 2,000,000,000 + 500,000,000 throws OverflowException, even though the
    ''' Int64 field could hold the result. Convert one operand with CLng first.
    ''' </summary>
    Private FeeTotal As Int64
    ''' <summary>
    ''' The array starts as Nothing, so .Length and For Each throw until it is assigned. ReDim
    ''' Preserve on Nothing is allowed: ReDim Preserve ProductDescriptions(2) gives three elements,
    ''' indices 0 to 2, each Nothing.
    ''' </summary>
    Private ProductDescriptions() As String
    ''' <summary>
    ''' This starts at 0, the same value a real id of 0 would hold, so an assigned 0 and an
    ''' unassigned field look alike.
    ''' </summary>
    Private CategoryId As Int32
    ''' <summary>
    ''' String.IsNullOrWhiteSpace treats Nothing, "" and "   " alike in one test. A plain = "" check
    ''' lets a name of only spaces through.
    ''' </summary>
    Private SelectedTourName As String
    ''' <summary>
    ''' Int32 multiplication overflows before any widening. For example, 50,000 * 50,000 is
    ''' 2,500,000,000, which is above Int32.MaxValue (2,147,483,647), so it throws OverflowException
    ''' unless one side is converted to Long first.
    ''' </summary>
    Private DefaultQuantity As Int32
    ''' <summary>
    ''' Storing an average here loses the fraction. 7 / 2 gives the Double 3.5, and CInt rounds it
    ''' to even, giving 4, while 5 / 2 = 2.5 becomes 2. Integer division 7 \ 2 truncates to 3.
    ''' </summary>
    Private AverageRating As Int32
    ''' <summary>
    ''' Loaded is raised again each time the control is added back to a visual tree, while this
    ''' field starts False only once per instance.
    ''' </summary>
    Private IsLoaded2 As Boolean

    ''' <summary>
    ''' WPF fills these fields from the matching x:Name elements in the XAML while
    ''' InitializeComponent runs. Before that every one is Nothing, and renaming a field without
    ''' renaming its XAML element breaks that link.
    ''' </summary>
    Friend WithEvents Canvas2 As System.Windows.Controls.Canvas

    ''' <summary>
    ''' Assigning a new object to a WithEvents field moves its Handles-bound handlers from the old
    ''' object to the new one. Setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents CBookTour As System.Windows.Controls.Canvas

    Friend WithEvents lblSubject As System.Windows.Controls.Label

    Friend WithEvents CDates As System.Windows.Controls.Canvas

    Friend WithEvents Label12 As System.Windows.Controls.Label

    Friend WithEvents Border1 As System.Windows.Controls.Border

    Friend WithEvents Canvas1 As System.Windows.Controls.Canvas

    ''' <summary>
    ''' lblPDate1 through lblPDate10 are separate fields. An array of them built in a field
    ''' initializer runs before InitializeComponent and so captures ten Nothing entries. Build any
    ''' such array after InitializeComponent.
    ''' </summary>
    Friend WithEvents lblPDate1 As System.Windows.Controls.Label

    Friend WithEvents Border3 As System.Windows.Controls.Border

    Friend WithEvents Canvas8 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate2 As System.Windows.Controls.Label

    Friend WithEvents Border4 As System.Windows.Controls.Border

    Friend WithEvents Canvas10 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate3 As System.Windows.Controls.Label


    Friend WithEvents Border5 As System.Windows.Controls.Border

    Friend WithEvents Canvas11 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate4 As System.Windows.Controls.Label


    Friend WithEvents Border6 As System.Windows.Controls.Border

    Friend WithEvents Canvas12 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate5 As System.Windows.Controls.Label


    Friend WithEvents Border7 As System.Windows.Controls.Border

    Friend WithEvents Canvas13 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate6 As System.Windows.Controls.Label

    Friend WithEvents Border8 As System.Windows.Controls.Border

    Friend WithEvents Canvas14 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate7 As System.Windows.Controls.Label

    Friend WithEvents Border9 As System.Windows.Controls.Border

    Friend WithEvents Canvas15 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate8 As System.Windows.Controls.Label

    Friend WithEvents Border10 As System.Windows.Controls.Border

    Friend WithEvents Canvas3 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate9 As System.Windows.Controls.Label


    Friend WithEvents Label11 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label.Content accepts any object. An Integer assigned here is shown through its ToString,
    ''' and reading Content back returns that Integer, not text.
    ''' </summary>
    Friend WithEvents lblNoofdays As System.Windows.Controls.Label


    ''' <summary>
    ''' A method declared with Handles bNext2.Click is bound through this WithEvents field. Renaming
    ''' the field breaks that Handles clause at compile time.
    ''' </summary>
    Friend WithEvents bNext2 As System.Windows.Controls.Button

    Friend WithEvents bGoBack2 As System.Windows.Controls.Button


    Friend WithEvents Border11 As System.Windows.Controls.Border

    Friend WithEvents Canvas4 As System.Windows.Controls.Canvas

    Friend WithEvents lblPDate10 As System.Windows.Controls.Label


    Friend WithEvents Label80 As System.Windows.Controls.Label

    Friend WithEvents Label81 As System.Windows.Controls.Label

    Friend WithEvents Label82 As System.Windows.Controls.Label

    Friend WithEvents Label83 As System.Windows.Controls.Label

    Friend WithEvents Label84 As System.Windows.Controls.Label

    Friend WithEvents Label85 As System.Windows.Controls.Label

    Friend WithEvents Label86 As System.Windows.Controls.Label

    Friend WithEvents Label87 As System.Windows.Controls.Label

    Friend WithEvents Label88 As System.Windows.Controls.Label

    Friend WithEvents Label89 As System.Windows.Controls.Label


    ''' <summary>
    ''' Canvas places children only by Canvas.Left and Canvas.Top. Collapsing or hiding one Canvas
    ''' therefore does not move its siblings, and Hidden and Collapsed look the same here.
    ''' </summary>
    Friend WithEvents cLocations As System.Windows.Controls.Canvas

    ''' <summary>
    ''' With no selection, the ListBox gives SelectedIndex -1 and SelectedItem Nothing. Clearing or
    ''' replacing Items resets the selection and raises SelectionChanged, so handlers on it must
    ''' accept an empty selection.
    ''' </summary>
    Friend WithEvents lVenues As System.Windows.Controls.ListBox

    ''' <summary>
    ''' Despite the txt prefix, this and the other txtDatesel fields are Labels. They have no Text
    ''' property, so their text is set and read through Content.
    ''' </summary>
    Friend WithEvents txtDatesel1 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel2 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel3 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel4 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel5 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel6 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel7 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel8 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel9 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel10 As System.Windows.Controls.Label

    ''' <summary>
    ''' txtDatesel20, 18 and 19 are declared ahead of 11, but field order carries no meaning. No
    ''' array links these labels, so code that reaches them by number must name each field.
    ''' </summary>
    Friend WithEvents txtDatesel20 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel18 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel19 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel11 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel12 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel13 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel14 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel15 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel16 As System.Windows.Controls.Label

    Friend WithEvents txtDatesel17 As System.Windows.Controls.Label

    ''' <summary>
    ''' A GroupBox holds a single Content object, so several controls inside it need a panel as that
    ''' one child.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Controls.GroupBox

    Friend WithEvents Label13 As System.Windows.Controls.Label

    ''' <summary>
    ''' ToString("N0") inserts the current culture's group separator. For example, 20000 shows as
    ''' "20,000" under en-US and "20.000" under de-DE.
    ''' </summary>
    Friend WithEvents lblArena_capacity As System.Windows.Controls.Label


    Friend WithEvents lblArena_tickets As System.Windows.Controls.Label

    Friend WithEvents Label39 As System.Windows.Controls.Label

    Friend WithEvents lblArena_continent As System.Windows.Controls.Label


    Friend WithEvents lblArena_highest As System.Windows.Controls.Label

    ''' <summary>
    ''' A Date shown with ToString uses the current culture, so the same value can read day-first or
    ''' month-first. Parsing the text back with Date.Parse under another culture can swap day and
    ''' month, or fail.
    ''' </summary>
    Friend WithEvents lblSel_date1 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date2 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date3 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date4 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date5 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date6 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date7 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date8 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date9 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date10 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date11 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date12 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date13 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date14 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date15 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date16 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date17 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date18 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date19 As System.Windows.Controls.Label

    Friend WithEvents lblSel_date20 As System.Windows.Controls.Label

    Friend WithEvents Label34 As System.Windows.Controls.Label

    ''' <summary>
    ''' An unselected ComboBox has SelectedIndex -1 and SelectedItem Nothing. Check both before
    ''' indexing with the one or calling ToString on the other.
    ''' </summary>
    Friend WithEvents cboLocCountry As System.Windows.Controls.ComboBox

    Friend WithEvents bClose3 As System.Windows.Controls.Button

    Friend WithEvents bNext3 As System.Windows.Controls.Button


    Friend WithEvents Label93 As System.Windows.Controls.Label

    ''' <summary>
    ''' LongUpDown.Value is Nullable(Of Long) and becomes Nothing when the box is cleared. Reading
    ''' .Value then throws InvalidOperationException, while GetValueOrDefault returns 0.
    ''' </summary>
    Friend WithEvents LCapFilter As Xceed.Wpf.Toolkit.LongUpDown


    Friend WithEvents cSupport As System.Windows.Controls.Canvas

    ''' <summary>
    ''' SelectedItem is the item object itself. When items were added as ListBoxItem, calling
    ''' ToString on it gives "System.Windows.Controls.ListBoxItem: " followed by the content, not
    ''' the bare text.
    ''' </summary>
    Friend WithEvents lSupport1 As System.Windows.Controls.ListBox

    Friend WithEvents Label17 As System.Windows.Controls.Label

    ''' <summary>
    ''' This is a separate ListBox with its own selection. Choosing an entry here does not clear
    ''' lSupport1, so each list's SelectedItem must be read on its own.
    ''' </summary>
    Friend WithEvents lSupport2 As System.Windows.Controls.ListBox


    Friend WithEvents GroupBox2 As System.Windows.Controls.GroupBox

    Friend WithEvents Canvas5 As System.Windows.Controls.Canvas

    Friend WithEvents Label47 As System.Windows.Controls.Label

    Friend WithEvents Label16 As System.Windows.Controls.Label


    Friend WithEvents Label21 As System.Windows.Controls.Label


    Friend WithEvents lblSupport_name As System.Windows.Controls.Label

    Friend WithEvents lblSupport_Gender As System.Windows.Controls.Label

    Friend WithEvents lblSupport_Genre As System.Windows.Controls.Label

    Friend WithEvents lblSupport_usarep As System.Windows.Controls.Label

    Friend WithEvents lblSupport_ukrep As System.Windows.Controls.Label

    Friend WithEvents lblSupport_europerep As System.Windows.Controls.Label

    Friend WithEvents lblSupport_asiarep As System.Windows.Controls.Label

    Friend WithEvents Label25 As System.Windows.Controls.Label

    Friend WithEvents lblSupport_BorA As System.Windows.Controls.Label

    Friend WithEvents Label32 As System.Windows.Controls.Label

    Friend WithEvents bClose4 As System.Windows.Controls.Button


    Friend WithEvents bGoBack4 As System.Windows.Controls.Button


    Friend WithEvents cFinish As System.Windows.Controls.Canvas

    Friend WithEvents Label33 As System.Windows.Controls.Label

    ''' <summary>
    ''' ToString("C0") uses the current culture's currency symbol. For example, 1500 shows as
    ''' "$1,500" under en-US and "£1,500" under en-GB, with no conversion of the amount.
    ''' </summary>
    Friend WithEvents lblFin_Costs As System.Windows.Controls.Label


    Friend WithEvents Label36 As System.Windows.Controls.Label

    Friend WithEvents Label37 As System.Windows.Controls.Label

    Friend WithEvents Label38 As System.Windows.Controls.Label

    Friend WithEvents Label40 As System.Windows.Controls.Label

    Friend WithEvents lblFin_Support As System.Windows.Controls.Label

    Friend WithEvents lblFin_Staging As System.Windows.Controls.Label

    Friend WithEvents lblFin_Continent As System.Windows.Controls.Label

    Friend WithEvents lblFin_noofdates As System.Windows.Controls.Label

    Friend WithEvents lblFin_Ticketprice As System.Windows.Controls.Label


    Friend WithEvents Label90 As System.Windows.Controls.Label

    ''' <summary>
    ''' The Chart shows data only through the series in its Series collection. A pie needs a
    ''' PieSeries with ItemsSource, DependentValuePath and IndependentValuePath set.
    ''' </summary>
    Friend WithEvents pieChart_Finish As System.Windows.Controls.DataVisualization.Charting.Chart

    Friend WithEvents Label98 As System.Windows.Controls.Label

    ''' <summary>
    ''' A string put into Label.Content is parsed for access keys. The first underscore is hidden,
    ''' so a tour name "A_B" shows as "AB" unless written "A__B".
    ''' </summary>
    Friend WithEvents lblFin_tourname As System.Windows.Controls.Label

    Friend WithEvents cFirst As System.Windows.Controls.Canvas


    ''' <summary>
    ''' Unlike a Label, TextBlock.Text does no access-key processing, so underscores appear as
    ''' typed.
    ''' </summary>
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock

    Friend WithEvents Label1 As System.Windows.Controls.Label

    Friend WithEvents Label2 As System.Windows.Controls.Label

    Friend WithEvents Label3 As System.Windows.Controls.Label

    Friend WithEvents Label4 As System.Windows.Controls.Label

    Friend WithEvents Label5 As System.Windows.Controls.Label

    Friend WithEvents Label6 As System.Windows.Controls.Label

    Friend WithEvents Label7 As System.Windows.Controls.Label

    Friend WithEvents Label8 As System.Windows.Controls.Label

    Friend WithEvents Label9 As System.Windows.Controls.Label

    Friend WithEvents Label94 As System.Windows.Controls.Label

    Friend WithEvents cTourdetails As System.Windows.Controls.Canvas

    Friend WithEvents bClose10 As System.Windows.Controls.Button


    Friend WithEvents Label10 As System.Windows.Controls.Label

    Friend WithEvents Label14 As System.Windows.Controls.Label

    ''' <summary>
    ''' An empty TextBox gives Text = "", not Nothing. Spaces count toward Length, and MaxLength 0
    ''' means no limit.
    ''' </summary>
    Friend WithEvents txtTourname As System.Windows.Controls.TextBox

    Friend WithEvents Label15 As System.Windows.Controls.Label

    ''' <summary>
    ''' Same rule as cboLocCountry: -1 and Nothing until the user picks an entry.
    ''' </summary>
    Friend WithEvents cboContinent As System.Windows.Controls.ComboBox

    Friend WithEvents Label27 As System.Windows.Controls.Label

    Friend WithEvents Label29 As System.Windows.Controls.Label

    Friend WithEvents Label30 As System.Windows.Controls.Label

    ''' <summary>
    ''' When items are declared as ComboBoxItem, SelectedItem is the ComboBoxItem and its ToString
    ''' includes the type name. Use Text or the item's Content for the shown value.
    ''' </summary>
    Friend WithEvents cboStagecostings As System.Windows.Controls.ComboBox

    Friend WithEvents Label31 As System.Windows.Controls.Label

    ''' <summary>
    ''' CheckBox.IsChecked is Nullable(Of Boolean). It is Nothing only in three-state mode or when
    ''' code sets it so, and reading .Value then throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents chkHiredesigner As System.Windows.Controls.CheckBox


    Friend WithEvents lblStagecosts As System.Windows.Controls.Label

    Friend WithEvents Label92 As System.Windows.Controls.Label

    ''' <summary>
    ''' IntegerUpDown.Value is Nullable(Of Integer) and is Nothing when the user clears it. A
    ''' cleared value is not 0, so read it through GetValueOrDefault or test HasValue first.
    ''' </summary>
    Friend WithEvents txtTourdates As Xceed.Wpf.Toolkit.IntegerUpDown

    Friend WithEvents Label96 As System.Windows.Controls.Label

    ''' <summary>
    ''' Same nullable Value as txtTourdates: it is Nothing, not 0, after the box is emptied.
    ''' </summary>
    Friend WithEvents iTicketPrice As Xceed.Wpf.Toolkit.IntegerUpDown

    ''' <summary>
    ''' Visibility.Hidden keeps the label's layout space and Collapsed gives it up. Outside a Canvas
    ''' parent, this choice decides whether the controls around it move.
    ''' </summary>
    Friend WithEvents lblTicketwarning As System.Windows.Controls.Label


    ''' <summary>
    ''' VB identifiers ignore case, so cMerchandisers in code reaches this field. The XAML x:Name
    ''' must still match "Cmerchandisers" exactly.
    ''' </summary>
    Friend WithEvents Cmerchandisers As System.Windows.Controls.Canvas



    Friend WithEvents Label28 As System.Windows.Controls.Label

    ''' <summary>
    ''' In the default Single selection mode, SelectedItems holds at most one entry. In Multiple or
    ''' Extended mode, SelectedItem is only the first entry chosen.
    ''' </summary>
    Friend WithEvents lMerchandisers As System.Windows.Controls.ListBox

    Friend WithEvents Label43 As System.Windows.Controls.Label


    Friend WithEvents Label46 As System.Windows.Controls.Label

    Friend WithEvents Label48 As System.Windows.Controls.Label

    Friend WithEvents Label49 As System.Windows.Controls.Label

    Friend WithEvents lblMerch_name As System.Windows.Controls.Label

    Friend WithEvents lblMerch_fee As System.Windows.Controls.Label

    Friend WithEvents lblMerch_rev As System.Windows.Controls.Label

    Friend WithEvents lblMerch_invest As System.Windows.Controls.Label

    Friend WithEvents lblMerch_staff As System.Windows.Controls.Label

    Friend WithEvents lblMerch_range As System.Windows.Controls.Label

    Friend WithEvents cMarketing As System.Windows.Controls.Canvas

    Friend WithEvents Label50 As System.Windows.Controls.Label


    Friend WithEvents bGoback7 As System.Windows.Controls.Button

    Friend WithEvents Label51 As System.Windows.Controls.Label


    Friend WithEvents Label53 As System.Windows.Controls.Label

    Friend WithEvents Label55 As System.Windows.Controls.Label

    ''' <summary>
    ''' With IsEditable False, Text is the selected item's text, and it is "" when nothing is
    ''' selected.
    ''' </summary>
    Friend WithEvents cboTVcampaign As System.Windows.Controls.ComboBox

    Friend WithEvents Label56 As System.Windows.Controls.Label

    Friend WithEvents Label57 As System.Windows.Controls.Label

    Friend WithEvents Label59 As System.Windows.Controls.Label

    ''' <summary>
    ''' These three checkboxes follow the same nullable IsChecked rule as chkHiredesigner.
    ''' </summary>
    Friend WithEvents cbkFacebook As System.Windows.Controls.CheckBox

    ''' <summary>
    ''' Click is raised on both checking and unchecking, whereas Checked and Unchecked are separate
    ''' events, one for each direction.
    ''' </summary>
    Friend WithEvents cbkYoutube As System.Windows.Controls.CheckBox

    Friend WithEvents cbkMyspace As System.Windows.Controls.CheckBox

    Friend WithEvents Label60 As System.Windows.Controls.Label

    Friend WithEvents Label61 As System.Windows.Controls.Label

    Friend WithEvents Label63 As System.Windows.Controls.Label

    ''' <summary>
    ''' Same unselected state as the other ComboBoxes: SelectedIndex -1 and SelectedItem Nothing.
    ''' </summary>
    Friend WithEvents cboRadiocampaign As System.Windows.Controls.ComboBox

    Friend WithEvents Label64 As System.Windows.Controls.Label

    Friend WithEvents Label66 As System.Windows.Controls.Label

    Friend WithEvents cboNewscampaign As System.Windows.Controls.ComboBox

    Friend WithEvents Label67 As System.Windows.Controls.Label

    Friend WithEvents Label68 As System.Windows.Controls.Label

    ''' <summary>
    ''' If the four budget boxes hold 1500, 2000, nothing and 500, summing them with Long.TryParse
    ''' gives 4000. The empty box fails to parse, is left at 0, and no error is raised.
    ''' </summary>
    Friend WithEvents lblMarkTotalcost As System.Windows.Controls.Label


    ''' <summary>
    ''' These amounts are plain TextBox text. CLng or CInt on empty or non-numeric text throws
    ''' InvalidCastException, whereas Long.TryParse returns False and leaves 0.
    ''' </summary>
    Friend WithEvents txtRadioBudget As System.Windows.Controls.TextBox

    ''' <summary>
    ''' Button.Click fires once per press, not repeatedly while the button is held, unlike
    ''' RepeatButton.
    ''' </summary>
    Friend WithEvents bRadioBudget_Down As System.Windows.Controls.Button

    Friend WithEvents bRadioBudget_Up As System.Windows.Controls.Button

    Friend WithEvents lblCurrency4 As System.Windows.Controls.Label

    ''' <summary>
    ''' Long.TryParse with default styles rejects group separators. "1,500" returns False and leaves
    ''' 0, so text displayed with ToString("N0") does not parse back.
    ''' </summary>
    Friend WithEvents txtTVBudget As System.Windows.Controls.TextBox

    Friend WithEvents bTVBudget_Down As System.Windows.Controls.Button

    Friend WithEvents bTVBudget_Up As System.Windows.Controls.Button

    Friend WithEvents lblCurrency1 As System.Windows.Controls.Label

    ''' <summary>
    ''' Default integer parsing allows leading and trailing spaces and a sign. " 250 " parses to 250
    ''' and "-250" to -250, so a negative budget passes TryParse.
    ''' </summary>
    Friend WithEvents txtWebBudget As System.Windows.Controls.TextBox

    Friend WithEvents bWebBudget_Down As System.Windows.Controls.Button

    Friend WithEvents bWebBudget_Up As System.Windows.Controls.Button

    Friend WithEvents lblCurrency3 As System.Windows.Controls.Label

    Friend WithEvents txtNewsbudget As System.Windows.Controls.TextBox

    Friend WithEvents bNewsbudget_Down As System.Windows.Controls.Button

    Friend WithEvents bNewsbudget_Up As System.Windows.Controls.Button

    Friend WithEvents lblCurrency2 As System.Windows.Controls.Label

    Friend WithEvents cEstimates As System.Windows.Controls.Canvas

    Friend WithEvents Label54 As System.Windows.Controls.Label


    Friend WithEvents bGoback8 As System.Windows.Controls.Button

    Friend WithEvents Label58 As System.Windows.Controls.Label

    Friend WithEvents Label62 As System.Windows.Controls.Label

    Friend WithEvents Label65 As System.Windows.Controls.Label

    Friend WithEvents Label69 As System.Windows.Controls.Label

    Friend WithEvents Label70 As System.Windows.Controls.Label

    Friend WithEvents Label71 As System.Windows.Controls.Label

    Friend WithEvents Label72 As System.Windows.Controls.Label

    Friend WithEvents Label73 As System.Windows.Controls.Label

    Friend WithEvents Label74 As System.Windows.Controls.Label

    Friend WithEvents Label75 As System.Windows.Controls.Label

    Friend WithEvents Label76 As System.Windows.Controls.Label

    Friend WithEvents Label77 As System.Windows.Controls.Label

    Friend WithEvents Label78 As System.Windows.Controls.Label

    Friend WithEvents Label79 As System.Windows.Controls.Label

    Friend WithEvents lblExp_arena As System.Windows.Controls.Label

    Friend WithEvents lblExp_merchandiser As System.Windows.Controls.Label

    Friend WithEvents lblExp_Staffwages As System.Windows.Controls.Label

    Friend WithEvents lblExp_Insurance As System.Windows.Controls.Label

    ''' <summary>
    ''' Content returns whatever object was last assigned. A total stored as a formatted string
    ''' comes back as text and must be parsed again before any arithmetic.
    ''' </summary>
    Friend WithEvents lblExp_Totals As System.Windows.Controls.Label

    Friend WithEvents lblExp_stage As System.Windows.Controls.Label

    Friend WithEvents lblExp_travel As System.Windows.Controls.Label

    Friend WithEvents lblExp_accommodation As System.Windows.Controls.Label

    Friend WithEvents lblInc_tickets As System.Windows.Controls.Label

    Friend WithEvents lblInc_merchandise As System.Windows.Controls.Label

    Friend WithEvents lblInc_Total As System.Windows.Controls.Label

    Friend WithEvents Label91 As System.Windows.Controls.Label

    Friend WithEvents lblExp_Marketing As System.Windows.Controls.Label

    Friend WithEvents Label95 As System.Windows.Controls.Label

    ''' <summary>
    ''' A Border takes a single Child, so several elements inside it need a panel as that child.
    ''' </summary>
    Friend WithEvents Border2 As System.Windows.Controls.Border

    ''' <summary>
    ''' Starts False, like the other Boolean state fields, until code sets it.
    ''' </summary>
    Private _hasUnsavedChanges As Boolean
End Class
