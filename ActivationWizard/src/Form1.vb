' Runs a multi-screen license activation wizard for the product code given as the first
' command-line argument. Each Next or Previous click changes currentState and then calls
' UpdateScreen, which shows, hides and relabels the shared controls for that screen. The text-box
' and radio-button handlers enable Next only when the current screen's required fields have text.
' Depending on the user's answers, the wizard does one of three things: activates a pasted code
' offline, gets a trial or purchase key through Licensor and activates it, or builds a
' machine-specific text for the user to email. Licensor result codes are turned into message
' boxes.
Option Explicit On
Imports Licensor
Imports System.Text.RegularExpressions

Public Class Form1

    ''' <summary>
    ''' Screen flow: on screen1, Yes goes to screen5 (paste a code) and No goes to screen2. On
    ''' screen2, Yes goes to screen3 (get a trial or purchase key) and No goes to screen6 (order
    ''' number and date). Screen6 then leads to screen4, which shows the text to email.
    ''' </summary>
    Public Enum wizstate
        screen1 = 1
        screen2 = 2
        screen3 = 3
        screen4 = 4
        screen5 = 5
        screen6 = 6
    End Enum
    ''' <summary>
    ''' Every click and text handler branches on this value, so set it before calling UpdateScreen.
    ''' </summary>
    Public currentState As wizstate = wizstate.screen1
    ''' <summary>
    ''' Set once in Form1_Load from the first command-line argument, then passed to every Licensor
    ''' call that builds a key or machine string.
    ''' </summary>
    Public ProductCode As String
    Private Sub Nextb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nextB.Click

        ' Button Handler

        Select Case currentState
            Case wizstate.screen1
                ' Yes on screen1 means the user already has a code, so the wizard skips the
                ' internet and key-request screens.
                If YesButton.Checked Then
                    currentState = wizstate.screen5
                    UpdateScreen()
                Else
                    currentState = wizstate.screen2
                    UpdateScreen()
                End If
            Case wizstate.screen2
                If YesButton.Checked Then
                    currentState = wizstate.screen3
                    ' LicenseText is shared by several screens, so it is cleared here to give the
                    ' order-number field an empty start.
                    LicenseText.Text = ""
                    UpdateScreen()
                Else
                    currentState = wizstate.screen6
                    UpdateScreen()
                End If
            Case wizstate.screen3
                Me.Cursor = Cursors.WaitCursor
                If YesButton.Checked Then
                    Dim lic As New Licensor.Licensor
                    ' A returned string starting with "ERROR" counts as a failure. It is shown in
                    ' a message and the wizard stays on screen3.
                    Dim mkey As String = lic.Build30DayLicenseString(ProductCode)

                    If Not (mkey.StartsWith("ERROR")) Then
                        ' Per the messages, 999 means a purchased copy, listed negative values are
                        ' errors, and any other value is read as the number of trial days left.
                        Dim result As Integer = lic.ActivateProduct(mkey)

                        Select Case result

                            Case 999
                                MsgBox("Purchased Copy Activated")

                            Case -1
                                MsgBox("The key doesn't match this product")

                            Case -2, -5, -4
                                MsgBox("Invalid Key Data")

                            Case -3
                                MsgBox("Trial Period Expired.")

                            Case -6
                                MsgBox("No License Key.")

                            Case Else
                                MsgBox(String.Format("You have {0} Days Left in Trial Period.", result))

                        End Select
                        Me.Close()
                    Else
                        MsgBox("Online Activation Failed." & vbCrLf & mkey)
                    End If
                Else

                    ' The pattern has no anchors, so it only has to appear somewhere in the text.
                    ' For example, "on 01/02/03" passes, and the whole trimmed text is still used.
                    If Not (Regex.IsMatch(DateText.Text, "(\d{2})/(\d{2})/(\d{2})")) Then
                        MsgBox("Invalid Date Format")
                    Else

                        Dim pcString As String
                        Dim lic As New Licensor.Licensor

                        ' Order number and date are joined with no separator, e.g. "A123" and
                        ' "01/02/03" become "A12301/02/03".
                        pcString = lic.BuildPurchaseString(ProductCode, Trim(LicenseText.Text) & Trim(DateText.Text))

                        If Not (pcString.StartsWith("ERROR")) Then

                            Dim i As Integer = lic.ActivateProduct(pcString)

                            Select Case i

                                Case 999
                                    MsgBox("Purchased Copy Activated")

                                Case -1
                                    MsgBox("The key doesn't match this product")

                                Case -2, -5, -4
                                    MsgBox("Invalid Key Data")

                                Case -3
                                    MsgBox("Trial Period Expired.")

                                Case -6
                                    MsgBox("No License Key.")

                                Case Else
                                    MsgBox(String.Format("You have {0} Days Left in Trial Period.", i))

                            End Select
                            Me.Close()


                        Else
                            MsgBox("Online Activation Failed." & vbCrLf & pcString)
                        End If
                    End If
                End If
                ' This line still runs after Me.Close or an error message, so the cursor is
                ' restored whenever the wizard stays open.
                Me.Cursor = Cursors.Default
            Case wizstate.screen4
                Me.Close()
            Case wizstate.screen5
                ' 0 is ActivationMode.Offline. The returned code is ignored and the form closes
                ' whatever the result.
                DoActivate(0)
                Me.Close()
            Case wizstate.screen6
                ' currentState is not changed here; domachinespec moves to screen4 only when the
                ' date is accepted.
                domachinespec()

        End Select
    End Sub


    ''' <summary>
    ''' Checks the date, then asks Licensor for a machine-specific string built from ProductCode
    ''' plus the order number and date joined together. It shows the result with a "MAC:" prefix in
    ''' the widened LicenseText, and screen4 tells the user to email that text. Going back from
    ''' screen4 narrows and clears the box again.
    ''' </summary>
    Sub domachinespec()
        If Not (Regex.IsMatch(DateText.Text, "(\d{2})/(\d{2})/(\d{2})")) Then
            MsgBox("Invalid Date Format")
        Else
            Dim lic As New Licensor.Licensor
            Dim mkey As String = lic.GetMachineSpecific(ProductCode, Trim(LicenseText.Text) & Trim(DateText.Text))

            LicenseText.Width = 400
            LicenseText.Text = "MAC:" & mkey
            Label3.Hide()
            DateText.Hide()
            currentState = wizstate.screen4
            UpdateScreen()
        End If
    End Sub

    ''' <summary>
    ''' Only the Offline branch has statements: it activates whatever text is in LicenseText. The
    ''' Online branch is empty, so the function returns the Integer default of 0.
    ''' </summary>
    Function DoActivate(ByVal Mode As ActivationMode) As Integer
        Select Case Mode
            Case ActivationMode.Offline

                Dim mykey As String = LicenseText.Text

                Dim LMan As New Licensor.Licensor
                Dim i As Integer = LMan.ActivateProduct(mykey)

                Select Case i

                    Case 999
                        MsgBox("Good to Go!.. Purchased Copy")

                    Case -1
                        MsgBox("The key doesn't match this product")

                    Case -2, -5, -4
                        MsgBox("Invalid Key Data")

                    Case -3
                        MsgBox("Trial Period Expired.")

                    Case -6
                        MsgBox("No License Key.")

                    ' -7 gets no message and is returned as -1, so callers cannot tell it apart
                    ' from a product mismatch.
                    Case -7
                        Return -1

                    Case Else
                        MsgBox(String.Format("You have {0} Days Left in Trial Period.", i))
                End Select
                ' Each code other than -7 is returned unchanged after its message.
                Return i
            Case ActivationMode.Online

        End Select
    End Function

    Enum ActivationMode
        Offline = 0
        Online = 1
    End Enum

    ''' <summary>
    ''' Applies only the changes each screen needs and relies on earlier screens for the rest. For
    ''' example, screen3 never touches Label3 or DateText; the Trial/Purchase radio handlers show or
    ''' hide them.
    ''' </summary>
    Sub UpdateScreen()
        Select Case currentState
            Case wizstate.screen1
                Label1.Text = "Have you received an Activation Code Yet?"
                Label1.Show()
                YesButton.Show()
                NoButton.Show()
                Label2.Text = "Paste Activation Code Above"
                Label2.Hide()
                nextB.Text = "Next"
                nextB.Enabled = True
                prevB.Hide()
                LicenseText.Hide()
                ' Restores the narrow width after screen5 or domachinespec widened the box to 400.
                LicenseText.Width = 65
            Case wizstate.screen2
                Label1.Text = "Does This Machine have Internet Access?"
                Label1.Show()
                YesButton.Text = "Yes"
                NoButton.Text = "No"
                YesButton.Show()
                NoButton.Show()
                Label2.Text = "Paste Activation Code Above"
                Label2.Hide()
                nextB.Text = "Next"
                nextB.Enabled = True
                prevB.Show()
                LicenseText.Hide()
                Label3.Hide()
                DateText.Hide()
            Case wizstate.screen3
                Label1.Text = "Are You Requesting A Trial or Purchase Key?"
                Label1.Show()
                YesButton.Text = "Trial"
                YesButton.Show()
                NoButton.Text = "Purchase"
                NoButton.Show()
                Label2.Text = "Enter Your Order Number" & vbCrLf & "from Invoice or Email"
                Label2.Hide()
                nextB.Text = "Next"
                prevB.Show()
                LicenseText.Hide()

            Case wizstate.screen4
                Label1.Hide()
                Label2.Text = "Paste the Text Below to the Body of an Email" & vbCrLf & "and send to Licenses@vendor.example"
                Label2.Show()
                nextB.Text = "Finish"
                prevB.Show()
                LicenseText.Show()
                YesButton.Hide()
                NoButton.Hide()
            Case wizstate.screen5
                Label1.Hide()
                YesButton.Hide()
                NoButton.Hide()
                Label2.Text = "Paste Activation Code Here"
                Label2.Show()
                nextB.Text = "Finish"
                ' Stays disabled until LicenseText_TextChanged sees a pasted code.
                nextB.Enabled = False
                prevB.Show()
                LicenseText.Width = 400
                LicenseText.Show()
            Case wizstate.screen6
                Label2.Text = "Enter Your Order Number" & vbCrLf & "from Invoice or Email"
                Label2.Show()
                nextB.Text = "Next"
                prevB.Show()
                LicenseText.Show()
                DateText.Show()
                Label3.Show()
                ' Stays disabled until both the order number and the date have text.
                nextB.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Hides all step-specific controls, then reads the command line. With no arguments it shows a
    ''' message and closes, because every key request needs ProductCode.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        prevB.Hide()

        Label2.Hide()
        LicenseText.Hide()
        Label3.Hide()
        DateText.Hide()

        Dim Count As Integer = 0
        Dim S() As String

        For Each s1 As String In My.Application.CommandLineArgs
            ' The array grows by one slot per argument, but only S(0) is used.
            ReDim Preserve S(Count)
            S(Count) = s1
            Count = Count + 1
        Next

        If Count > 0 Then
            ProductCode = S(0)
        Else
            MsgBox("Product Code Not Specified")
            Me.Close()
        End If


    End Sub

    Private Sub QuitB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitB.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps each screen to the one before it. Screen4 and screen6 both return to screen2 and reset
    ''' the shared LicenseText width and contents so the box starts narrow and empty.
    ''' </summary>
    Private Sub prevB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles prevB.Click

        Select Case Me.currentState
            Case wizstate.screen2
                currentState = wizstate.screen1
                UpdateScreen()
            Case wizstate.screen3
                currentState = wizstate.screen2
                UpdateScreen()
            Case wizstate.screen4
                currentState = wizstate.screen2
                LicenseText.Width = 65
                LicenseText.Text = ""
                UpdateScreen()
            Case wizstate.screen5
                currentState = wizstate.screen1
                UpdateScreen()
            Case wizstate.screen6
                currentState = wizstate.screen2
                LicenseText.Width = 65
                LicenseText.Text = ""
                UpdateScreen()
        End Select

    End Sub

    ''' <summary>
    ''' Choosing Trial on screen3 hides the order-number and date fields and enables Next, since a
    ''' trial needs no typed input.
    ''' </summary>
    Private Sub YesButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesButton.CheckedChanged
        Select Case Me.currentState
            Case wizstate.screen3
                If YesButton.Checked Then
                    Label2.Hide()
                    LicenseText.Hide()
                    Label3.Hide()
                    DateText.Hide()
                    nextB.Enabled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Choosing Purchase shows the order fields and enables Next only if both already have text,
    ''' e.g. after going back and returning.
    ''' </summary>
    Private Sub NoButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoButton.CheckedChanged
        Select Case Me.currentState
            Case wizstate.screen3

                If NoButton.Checked Then
                    Label2.Show()
                    LicenseText.Show()
                    Label3.Show()
                    DateText.Show()
                    If LicenseText.Text.Length = 0 Or DateText.Text.Length = 0 Then
                        nextB.Enabled = False
                    Else
                        nextB.Enabled = True
                    End If

                End If
        End Select

    End Sub

    ''' <summary>
    ''' Keeps Next in step with the fields each screen needs: screen3 and screen6 need both the
    ''' order number and the date, while screen5 needs only the pasted code.
    ''' </summary>
    Private Sub LicenseText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseText.TextChanged

        Select Case currentState
            Case wizstate.screen3
                If LicenseText.Text.Length > 0 And DateText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
            Case wizstate.screen5
                If LicenseText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
            Case wizstate.screen6
                If LicenseText.Text.Length > 0 And DateText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same rules as LicenseText_TextChanged, so editing either field re-checks the pair.
    ''' </summary>
    Private Sub DateText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateText.TextChanged

        Select Case currentState
            Case wizstate.screen3
                If LicenseText.Text.Length > 0 And DateText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
            Case wizstate.screen5
                If LicenseText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
            Case wizstate.screen6
                If LicenseText.Text.Length > 0 And DateText.Text.Length > 0 Then
                    nextB.Enabled = True
                Else
                    nextB.Enabled = False
                End If
        End Select
    End Sub
End Class
