Imports System.Threading
Imports System.Windows.Controls
Imports System.Windows.Documents

''' <summary>
''' Shows one fixed help page, picked by number, in a window that keeps its owner disabled while it
''' is open. The caller sets TopicNum and Owner before showing the window. The Loaded handler then
''' sets the thread cultures, disables the owner, and fills the heading label and the rich text box
''' with the chosen topic. The close button and the Closing event both enable the owner again and
''' give it focus. Closing runs on every close, so the owner is enabled however the window goes
''' away.
''' </summary>
Public Class frmHelp

    ''' <summary>
    ''' The topic to show, set by the main window from RecordStore.CallHelpWindow.
    ''' </summary>
    Public TopicNum As Integer


    ''' <summary>
    ''' Fills lblTopic and RHelp for TopicNum 1 to 17. Any other value leaves both as they were. The
    ''' owner stays disabled until this window closes.
    ''' </summary>
    Private Sub initializeTheWindow(ByVal e As System.Object, ByVal Z As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' True lets the user's own Windows settings override en-US values when their culture is
        ' en-US, so number and date formats can still differ from stock en-US. The setting stays
        ' on the UI thread after this window closes.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", True)
        ' The strings below are literals, so neither culture setting changes the help text. Both
        ' settings only affect formatting or resource lookup done later by other code on this
        ' thread.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", True)

        ' Owner must be set before the window is shown. With no owner this line throws, and
        ' nothing below it runs.
        Owner.IsEnabled = False

        ' A new document is built on each load because a FlowDocument can be the document of only
        ' one RichTextBox at a time.
        Dim Help1 As New FlowDocument
        Dim LoadingBox As New RichTextBox
        ' The Try covers only the topic selection. The culture and Owner lines above run outside
        ' it, so a failure there is not logged here and leaves the Loaded handler.
        Try
            ' TopicNum is read once per load, so changing it later does not refresh an open
            ' window.
            If TopicNum = 1 Then
                ' Each branch sets the heading first and assigns the document last. For example,
                ' if adding a paragraph in topic 10 threw, the new heading would show above
                ' whatever document RHelp held before.
                lblTopic.Content = "Topic: Ship Sailing Animation"
                ' New Run wraps the literal as one inline, and the Paragraph constructor takes it
                ' as its first child. This single paragraph makes up the whole document for topic
                ' 1.
                Help1.Blocks.Add(New Paragraph(New Run("The way the ship rides the chaotic seas is just an animation. This animation doesn’t affect when and where the water will become hazardous. Only pay attention to chart readings while sailing.")))
                ' Assigning Document replaces any document RHelp held before, so the box shows
                ' only this topic's text.
                RHelp.Document = Help1

            ElseIf TopicNum = 2 Then
                lblTopic.Content = "Topic: Ship Health, Food"
                Help1.Blocks.Add(New Paragraph(New Run("Your food value is decreasing based on the amount of weeks you have been sailing. When your food value is above a certain percentage, your health value will increase. When Your food value remains below a certain level, your health will decrease significantly over time. Keep your ship’s hull strong and food in adequate supply to have a chance at winning!")))
                RHelp.Document = Help1

            ElseIf TopicNum = 3 Then
                lblTopic.Content = "Topic: Supplies"
                Help1.Blocks.Add(New Paragraph(New Run("Supplies are meant to restore your ship’s health. You can buy them from any port you are presently located in, increasing the total amount of players that will be passing through that port. So be wary, since the more players you create, the more trouble you will potentially get in during the race.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 4 Then
                lblTopic.Content = "Topic: Ship Health, Storms"
                Help1.Blocks.Add(New Paragraph(New Run("During storms, your health will be slowly decreased while your food value will be quickly reduced. Get to port to restore your vital signs.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 5 Then
                lblTopic.Content = "Topic: Ship Health, Reefs"
                Help1.Blocks.Add(New Paragraph(New Run("Reefs can damage your boat if it passes over them. The chances of hitting them are higher in shallows and unknown waters. Check the periscope view regularly to see when a reef is forming, but remember to steer the ship as well, every second counts here!")))
                RHelp.Document = Help1

            ElseIf TopicNum = 6 Then
                ' The If chain is tested from the top and stops at the first match. TopicNum 6 is
                ' reached after five failed comparisons, and each value selects at most one
                ' branch.
                lblTopic.Content = "Topic: Ship Speed"
                Help1.Blocks.Add(New Paragraph(New Run("Increasing the ship’s throttle will make your ship travel faster. But be careful! The higher the throttle speed, the more energy your storage tanks drain! Keep the ship’s throttle at a level where it will not lose the ability of movement while you are sailing.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 7 Then
                ' Topics 6 and 7 share this heading, as do 13 and 14, so the heading alone does
                ' not tell which text is shown.
                lblTopic.Content = "Topic: Ship Speed"
                Help1.Blocks.Add(New Paragraph(New Run("Decreasing your throttle will allow your ship to sail slower than normal. This is ideal in rainy weather, as your health will slowly restore over time. Make sure to not get stuck, otherwise your ship will sit and wait in the same position until you increase the speed above 0.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 8 Then
                lblTopic.Content = "Topic: Ship Steering Increase"
                Help1.Blocks.Add(New Paragraph(New Run("Increase the ship’s rudder to it’s desired angle by clicking and holding the right mouse button over your ship. The ship will slowly be moved in the desired direction based on the angle you have set. Be sure to make wide turns relative on your ship size, as they do not turn very well at heigher speeds. Read the periscope if you are unsure of the obstacles surrounding you.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 9 Then
                lblTopic.Content = "Topic: Ship Steering Decrease"
                ' Same text as topic 8 apart from the first word.
                Help1.Blocks.Add(New Paragraph(New Run("Decrease the ship’s rudder to it’s desired angle by clicking and holding the right mouse button over your ship. The ship will slowly be moved in the desired direction based on the angle you have set. Be sure to make wide turns relative on your ship size, as they do not turn very well at heigher speeds. Read the periscope if you are unsure of the obstacles surrounding you.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 10 Then
                lblTopic.Content = "Topic: Ship Health"
                ' Topic 10 is the first branch that adds more than one paragraph, yet the heading
                ' stays a single label value for the whole page.
                Help1.Blocks.Add(New Paragraph(New Run("Your health is dependent on the player's decisions during the race, so controlling it is up to the player. There are four major hazards that can alter your health value, rivals, storms, reefs, and shallows. To restore it, you must buy supplies or find islands with specific wreckage present.")))
                ' Each Paragraph is a separate block, shown in the order it was added. Topic 10
                ' has three.
                Help1.Blocks.Add(New Paragraph(New Run("If your health reaches below 10%, your life support systems will fail. This will result in an inability to control your ship, and instead it will become stuck in place and sit until your coma value is depleted.")))
                Help1.Blocks.Add(New Paragraph(New Run("Your health will slowly decline while sailing in rain or fog over time. There is also a tutorial present in which will explain certain ships will reach land if they are hit hard into a port.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 11 Then
                lblTopic.Content = "Topic: Wreckage, Supplies"
                Help1.Blocks.Add(New Paragraph(New Run("Some ports have wrecked islands around them, and it is possible to find supplies hidden within them. Pay attention to the map and try to figure out if there is an island nearby when reaching your destination. It is highly recommended to check any islands within range of your current port to pick up free resources for your journey.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 12 Then
                lblTopic.Content = "Topic: Ship Food"
                Help1.Blocks.Add(New Paragraph(New Run("Your food level will slowly decrease while you sail through the ship. The tood decrease rate will be dependent on how much your ship has traveled and has not been supplied. Buy yourself extra food as supplies to ensure that you have enough food to reach the destination.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 13 Then
                lblTopic.Content = "Topic: Currency Calculation"
                Help1.Blocks.Add(New Paragraph(New Run("Your main currency is converted into your account currency at the end of a race. You will get a percentile based on your performance and multiplied by the base rate at the end of every race. Be sure to rent ships that can withstand the long race, however the longest ships go slower because they are not very steerable. Play it smart!")))
                RHelp.Document = Help1

            ElseIf TopicNum = 14 Then
                lblTopic.Content = "Topic: Currency Calculation"
                Help1.Blocks.Add(New Paragraph(New Run("Winning the race will enable you to gain the most out of your currency. As you calculate the potential bid for your ship and add it to your main currency, you will have much higher rewards based on your performance. The best performance will be those who make it to port with the most main currency but also with the most bid! Balance this out for even more profit.")))
                Help1.Blocks.Add(New Paragraph(New Run("Also, the higher the ship is to start with, the higher your main currency will be on resetting it back to the beginning. Do check below your ship’s main picture and you will see how much each race is costing you. Try to choose intelligently and you will overcome most races!")))
                Help1.Blocks.Add(New Paragraph(New Run("Most importantly, an important note about the main currency: it is quite possible to rent ships that you can not afford in the long run and lose a race as a result! Balance your interests to heart as you will not be able to rent ships that you can not not afford the entrance fee for.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 15 Then
                lblTopic.Content = "Topic: Advanced Currency"
                Help1.Blocks.Add(New Paragraph(New Run("Advanced currency is only able to be gained from the end of a finished race. You gain currency based on your performance, and that amount will be proportional to the bid that you input in the beginning of a race. If your bid is too high, you will not get all of the currency back. Choose wisely, but be sure to bid enough for the performance you want to achieve.")))
                Help1.Blocks.Add(New Paragraph(New Run("Some ships can offer specific advantages or disadvantages on how much it will cost for you to sail the ship for the distance that this race has in terms of regular currency. If you have enough in savings, this bid must be an amount that you can expect to get back when losing the race. Winning may result in much more summary currency and add the bid, but the scale is proportional, so the more you bid the more you can lose and gain.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 16 Then
                lblTopic.Content = "Topic: Difficulty"
                ' Topic 16 builds three paragraphs that the user reads top to bottom, one per
                ' difficulty level described.
                Help1.Blocks.Add(New Paragraph(New Run("The game has a different mode of play based on the difficulty of the game. Pay attention and start on easy mode, and adjust your skill level trying to achieve a higher difficulty on races. This will get you rewards, but it is optimal to play on a difficulty that fits your skill level.")))
                Help1.Blocks.Add(New Paragraph(New Run("Advanced difficulty will present new characters(AI) in the playing field, inreasing damage and cluttering the oceans.")))
                Help1.Blocks.Add(New Paragraph(New Run("Expert difficulty will change the season and weather, presenting a different set of challenges. You will see more storms, reefs present in the oceans, not taking into account ships that are a challenge as well.")))
                RHelp.Document = Help1

            ElseIf TopicNum = 17 Then
                ' This is the last branch. For TopicNum 0, 18 or a negative value, no branch runs
                ' and the Try finishes without an exception, so nothing is logged and no document
                ' is assigned.
                lblTopic.Content = "Topic: Rental Caution"
                Help1.Blocks.Add(New Paragraph(New Run("You can only rent ships based on the profit that you have made from performing well in previous races. This corresponds with the advanced currency gained from each race. It is suggested to analyze how much money you are getting from races to choose a ship that you can afford.")))
                Help1.Blocks.Add(New Paragraph(New Run("The better ship you choose, the more money you will need for rental fees, so make sure you only choose a ship that when removing the rental fees, you will still have the profit needed to rent another ship that you also can afford. Otherwise you will get stuck in a position not able to rent further ships! You will have to set objectives in place if this occurs.")))
                Help1.Blocks.Add(New Paragraph(New Run("It is advised to keep a steady amount of money retained controlling your decisions with high wisdom to play the game properly. Being able to win many races in a row will benefit you the most, so try to keep that commitment to mind.")))
                ' With this fourth paragraph, topic 17 has the most blocks of any topic.
                Help1.Blocks.Add(New Paragraph(New Run("However, you can also bid an amount of money as well which will show up under the screenshot of the boat, and you must take that into account when trying to rent a ship. You also are allowed to bid over the price too, as if you win the race you will get the bid added and more based on your performance. Read controls on how to place a bid, as it is quite complex in relation to the others.")))
                ' As in every branch, the document is assigned only after its last paragraph is
                ' added, so RHelp is never given a partly built document.
                RHelp.Document = Help1

            End If

        Catch ex As Exception
            ' A failure while building the text is logged. The window stays open with whatever
            ' heading and text were set before the failure.
            WriteErrorLog("An error has occured: " & ex.Message & ", " & ex.ToString)
        Finally
            ' Clearing Help1 drops only the local reference. RHelp.Document still holds the
            ' document on screen.
            Help1 = Nothing
            LoadingBox = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Enables the owner again, gives it focus, then closes this window. The owner is enabled first
    ''' so it can accept focus before this window disappears.
    ''' </summary>
    Private Sub bClose_Click(ByVal e As System.Object, ByVal Z As System.Windows.RoutedEventArgs) Handles bClose.Click

        ' The owner is also enabled again when the window is closed any other way.
        Owner.IsEnabled = True
        ' Focus is called after IsEnabled is set back to True, because a disabled WPF element does
        ' not take focus and the call would have no effect.
        Owner.Focus()
        ' Close raises the Closing event, so frmHelp_Closing sets the owner enabled and focused a
        ' second time. The second pass sets the same values again.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs for every close, including the title bar button and the Close call in bClose_Click. It
    ''' never sets e.Cancel, so the close always goes ahead once this handler returns.
    ''' </summary>
    Private Sub frmHelp_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Enabling here ensures the owner is usable again even when the user closes the window
        ' without the button. Otherwise the owner would stay disabled from the Loaded handler.
        Owner.IsEnabled = True
        ' Focus follows the enable for the same reason as in bClose_Click: a still-disabled owner
        ' would not take it.
        Owner.Focus()
    End Sub
End Class
