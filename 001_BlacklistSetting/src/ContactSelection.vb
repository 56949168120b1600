' Lets the user pick phone numbers from Outlook contacts and SIM phonebook entries and move them
' into the block list or the allowed list held by Main_Settings. ContactLoad fills ListView1 with
' one row per non-empty Outlook phone field and ListView2 with one row per SIM entry. Each row
' holds a display name and a hidden number column with the area-code prefix cut off. Rows are
' colored red or green, and checked or not, according to which list box contains their number and
' which of the two is visible on Main_Settings. SelectMnu_Click writes the checked rows back into
' the visible list box, then ColorizeAndCheck recolors both views; WhiteGreen and BlackRed cache
' the lists as pipe-joined text between these steps.
Option Explicit On 
Imports Microsoft.WindowsMobile.PocketOutlook
Imports OpenNETCF.Phone.Sim

Public Class ContactSelection

    Dim Loaded As Boolean
    ''' <summary>
    ''' Allowed-list entries joined as "|a|b". ColorizeAndCheck rebuilds it, ContactLoad appends to
    ''' it, and both ItemCheck handlers read it.
    ''' </summary>
    Dim WhiteGreen As String = ""
    ''' <summary>
    ''' Block-list entries joined the same way as WhiteGreen and used the same way.
    ''' </summary>
    Dim BlackRed As String = ""

    ''' <summary>
    ''' The head of NLED_SETTINGS_INFO: LED 1 is the vibrator, OffOnBlink 1 on and 0 off.
    ''' </summary>
    Private Structure NLED_SETTINGS_INFO
        Public LedNum As Integer
        Public OffOnBlink As Integer
    End Structure
    Private Declare Function NLedSetDevice Lib "coredll.dll" (ByVal nDeviceId As Integer, ByRef pInput As NLED_SETTINGS_INFO) As Boolean

    ''' <summary>
    ''' A short pulse of the vibrator as feedback for Insert.
    ''' </summary>
    Private Sub VibFeed()
        Dim Led As New NLED_SETTINGS_INFO
        Led.LedNum = 1
        Led.OffOnBlink = 1
        NLedSetDevice(2, Led)
        ' The Sleep runs on the UI thread, so the form stops responding for the 100 ms pulse
        ' before the second call turns the output off.
        Threading.Thread.Sleep(100)
        Led.OffOnBlink = 0
        NLedSetDevice(2, Led)
    End Sub


    ''' <summary>
    ''' Leaves without touching either list box, so nothing checked on this form is kept; any error
    ''' while hiding or showing is ignored.
    ''' </summary>
    Private Sub AbortMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortMnu.Click
        On Error Resume Next
        Me.Hide()
        Main_Settings.Show()
        Main_Settings.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the checks on the current tab to each list box visible on Main_Settings. Every
    ''' checked row's number is added to that box. A row colored as a member of the other list is
    ''' first removed from that other list, so the number ends up in only one of them.
    ''' </summary>
    Private Sub SelectMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMnu.Click
        On Error Resume Next
        Dim Row As Integer
        Dim x As Integer
        Dim WhiteTickIndex As Integer
        Dim k As Integer
        Dim j As Integer
        Dim z As String = ""
        Dim Y As String = ""
        VibFeed()

        With Main_Settings
            ' This fills up a string with the BlackList and one with the WhiteList already inserted
            ' They will be used in the code following
            If .BlackListBox.Items.Count <> 0 Then
                ' Each entry is prefixed with "|", so the snapshots read like "|123|456"; the
                ' membership tests below append a closing "|".
                For i As Integer = 0 To .BlackListBox.Items.Count - 1
                    Y = Y & "|" & .BlackListBox.Items(i).ToString
                Next
            End If
            If .WhiteListBox.Items.Count <> 0 Then
                For i As Integer = 0 To .WhiteListBox.Items.Count - 1
                    z = z & "|" & .WhiteListBox.Items(i).ToString
                Next
            End If

            ' Only the view on the selected tab is applied: tab 0 is ListView1 (Outlook rows), tab
            ' 1 is ListView2 (SIM rows). Checks left on the other tab are discarded when
            ' ColorizeAndCheck resets both views below.
            If PhoneTab.SelectedIndex = 0 Then
                'here we turn on the trigger for black List
                If .BlackListBox.Visible = True Then
                    For Row = 0 To ListView1.Items.Count - 1
                        If ListView1.Items(Row).Checked = True Then
                            ' Green marks a number already in the allowed list. Blocking it
                            ' removes every allowed entry equal to this number, from the end so
                            ' that no entry is skipped.
                            If ListView1.Items(Row).ForeColor = Drawing.Color.Green Then
                                For k = Main_Settings.WhiteListBox.Items.Count - 1 To 0 Step -1
                                    If .WhiteListBox.Items(k).ToString = ListView1.Items(Row).SubItems(1).Text Then .WhiteListBox.Items.RemoveAt(k)
                                Next
                            End If
                            ' A number is added only if it is not an entry of the snapshot Y.
                            If Not (Y & "|").Contains("|" & ListView1.Items(Row).SubItems(1).Text & "|") Then .BlackListBox.Items.Add((ListView1.Items(Row).SubItems(1).Text))
                        End If
                    Next
                End If
                If .WhiteListBox.Visible = True Then
                    For Row = 0 To ListView1.Items.Count - 1
                        If ListView1.Items(Row).Checked = True Then
                            ' Red marks a number already blocked. Allowing it removes every equal
                            ' blocked entry, counting down so that RemoveAt does not shift an
                            ' index not yet visited.
                            If ListView1.Items(Row).ForeColor = Drawing.Color.Red Then
                                For k = Main_Settings.BlackListBox.Items.Count - 1 To 0 Step -1
                                    If .BlackListBox.Items(k).ToString = ListView1.Items(Row).SubItems(1).Text Then .BlackListBox.Items.RemoveAt(k)
                                Next
                            End If
                            ' The closing "|" lets the last entry match as "|number|" too. With z
                            ' = "|123|456", the number 456 is found in "|123|456|" and not added
                            ' again, while 45 is not found and is added.
                            If Not (z & "|").Contains("|" & ListView1.Items(Row).SubItems(1).Text & "|") Then .WhiteListBox.Items.Add((ListView1.Items(Row).SubItems(1).Text))
                        End If
                    Next
                End If

            ElseIf PhoneTab.SelectedIndex = 1 Then
                ' The same two passes as for tab 0, over the SIM rows of ListView2.
                If .BlackListBox.Visible = True Then
                    For x = 0 To ListView2.Items.Count - 1
                        If ListView2.Items(x).Checked = True Then
                            If ListView2.Items(x).ForeColor = Drawing.Color.Green Then
                                For WhiteTickIndex = Main_Settings.WhiteListBox.Items.Count - 1 To 0 Step -1
                                    If .WhiteListBox.Items(WhiteTickIndex).ToString = ListView2.Items(x).SubItems(1).Text Then .WhiteListBox.Items.RemoveAt(WhiteTickIndex)
                                Next
                            End If
                            If Not (Y & "|").Contains("|" & ListView2.Items(x).SubItems(1).Text & "|") Then .BlackListBox.Items.Add((ListView2.Items(x).SubItems(1).Text))
                        End If
                    Next
                End If
                If .WhiteListBox.Visible = True Then
                    For x = 0 To ListView2.Items.Count - 1
                        If ListView2.Items(x).Checked = True Then
                            If ListView2.Items(x).ForeColor = Drawing.Color.Red Then
                                For j = Main_Settings.BlackListBox.Items.Count - 1 To 0 Step -1
                                    If .BlackListBox.Items(j).ToString = ListView2.Items(x).SubItems(1).Text Then .BlackListBox.Items.RemoveAt(j)
                                Next
                            End If
                            If Not (z & "|").Contains("|" & ListView2.Items(x).SubItems(1).Text & "|") Then .WhiteListBox.Items.Add((ListView2.Items(x).SubItems(1).Text))
                        End If
                    Next
                End If
            End If
        End With
        ' Both views are recolored from the updated lists before the form hides, so they already
        ' match the new state when shown again.
        ColorizeAndCheck(ListView1)
        ColorizeAndCheck(ListView2)
        Main_Settings.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Fills both views and is called from the Load handler. Because of On Error Resume Next, a
    ''' statement that fails is skipped and execution continues with the next one instead of
    ''' stopping the load.
    ''' </summary>
    Public Sub ContactLoad()
        On Error Resume Next

        Dim i As Integer
        Dim Mobile As String
        Dim Home As String
        Dim Home2 As String
        Dim Business As String
        Dim Business2 As String
        Dim Car As String
        Dim Company As String
        Dim Radio As String
        Dim AreaCodeText As String
        Dim AreaCodeLength As Integer
        Dim _CeName As String
        Dim _CePhone As String
        Dim c As Integer
        Dim x As Integer
        Dim ListIndex As Integer
        Me.Text = "Blacklist Setup"
        ' Column 1 holds the number used for every match. A width of zero hides it on screen while
        ' keeping it as SubItems(1).
        ListView1.Columns(0).Width = Me.Width - 20 'Resize elements to fit the screen
        ListView2.Columns(0).Width = Me.Width - 20 'Resize elements to fit the screen
        ListView1.Columns(1).Width = 0
        ListView2.Columns(1).Width = 0

        Dim Pocketoutlook1 As New OutlookSession
        Dim MySim As New Sim
        Dim MySimPhoneBook As Phonebook = MySim.Phonebook
        Dim nameProperty As System.ComponentModel.PropertyDescriptor

        With Main_Settings

            'Color rise for elements in the first view
            For c = 0 To .WhiteListBox.Items.Count - 1
                ' Builds the pipe-joined lookup strings that color each row as it is added.
                ' DoEvents keeps the form responsive while long lists are read.
                WhiteGreen = WhiteGreen & "|" & .WhiteListBox.Items(c).ToString
                Application.DoEvents()
            Next
            For c = 0 To .BlackListBox.Items.Count - 1
                BlackRed = BlackRed & "|" & .BlackListBox.Items(c).ToString
                Application.DoEvents()
            Next
        End With

        ' Blacklist/White list setup concerning Outlook Contacts 
        nameProperty = System.ComponentModel.TypeDescriptor.GetProperties(GetType(Contact))("FirstName")
        nameProperty.SetValue(Pocketoutlook1, "FirstName")
        ' Sorts the Outlook contacts by first name, descending, before they are read by index.
        Pocketoutlook1.Contacts.Items.ApplySort(nameProperty, System.ComponentModel.ListSortDirection.Descending)

        For c = 0 To Pocketoutlook1.Contacts.Items.Count - 1
            ' We remove all the string marking country so that in the list there aren't contacts
            ' with the same number once no matter the number format and both outlook and sim contacts
            ' get situated in the same key: first one the Numbers with Country code, sceond the names
            Mobile = Pocketoutlook1.Contacts.Items(c).MobileTelephoneNumber
            Home = Pocketoutlook1.Contacts.Items(c).HomeTelephoneNumber
            Home2 = Pocketoutlook1.Contacts.Items(c).Home2TelephoneNumber
            Business = Pocketoutlook1.Contacts.Items(c).BusinessTelephoneNumber
            Business2 = Pocketoutlook1.Contacts.Items(c).Business2TelephoneNumber
            Radio = Pocketoutlook1.Contacts.Items(c).RadioTelephoneNumber
            Car = Pocketoutlook1.Contacts.Items(c).CarTelephoneNumber
            Company = Pocketoutlook1.Contacts.Items(c).CompanyTelephoneNumber

            ' The area-code text is read again for each contact, so the cut below uses whatever
            ' AreaCodeTxt holds at that moment.
            AreaCodeText = Main_Settings.AreaCodeTxt.Text
            AreaCodeLength = Main_Settings.AreaCodeTxt.TextLength
            ListView1.CheckBoxes = True

            ' When the number starts with the area-code text, its first AreaCodeLength characters
            ' are cut. With "+39", "+393331234567" becomes "3331234567".
            If Mobile.StartsWith(AreaCodeText) Then Mobile = Mobile.Substring(AreaCodeLength) ' Here we strip the area code 
            ' An empty field adds no row. Each non-empty field adds its own row named "First Last
            ' (Kind)", so one contact can give up to eight rows, one per phone field read above.
            If Mobile <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Mobile)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Mobile)}))
            End If
            If Home.StartsWith(AreaCodeText) Then Home = Home.Substring(AreaCodeLength) ' Here we strip the area code 
            If Home <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Home)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Home)}))
            End If
            If Home2.StartsWith(AreaCodeText) Then Home2 = Home2.Substring(AreaCodeLength) ' Here we strip the area code 
            If Home2 <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Home2)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Home2)}))
            End If
            If Business.StartsWith(AreaCodeText) Then Business = Business.Substring(AreaCodeLength) ' Here we strip the area code 
            If Business <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Business)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Business)}))
            End If
            If Business2.StartsWith(AreaCodeText) Then Business2 = Business2.Substring(AreaCodeLength) ' Here we strip the area code 
            If Business2 <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Business2)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Business2)}))
            End If
            If Radio.StartsWith(AreaCodeText) Then Radio = Radio.Substring(AreaCodeLength) ' Here we strip the area code 
            If Radio <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Radio)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Radio)}))
            End If
            If Car.StartsWith(AreaCodeText) Then Car = Car.Substring(AreaCodeLength) ' Here we strip the area code 
            If Car <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Car)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Car)}))
            End If
            If Company.StartsWith(AreaCodeText) Then Company = Company.Substring(AreaCodeLength) ' Here we strip the area code 
            If Company <> "" Then                                                              ' from the phone number 
                _CeName = Trim(Pocketoutlook1.Contacts.Items(c).FirstName) & " " & Trim(Pocketoutlook1.Contacts.Items(c).LastName) & " (Company)"
                ListView1.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(Company)}))
            End If

            ' Only the row added last is colored here: this contact's last non-empty number, or an
            ' earlier contact's row if this one added none. Activated later recolors every row
            ' through ColorizeAndCheck.
            i = ListView1.Items.Count - 1

            With Main_Settings
                ' While the block list is edited, blocked rows are red and checked; while the
                ' allowed list is edited they stay red but unchecked. A check therefore means
                ' membership in the list being edited.
                If BlackRed.Contains(ListView1.Items(i).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListView1.Items(i).ForeColor = Drawing.Color.Red
                        ListView1.Items(i).Checked = True
                    Else
                        ListView1.Items(i).ForeColor = Drawing.Color.Red
                        ListView1.Items(i).Checked = False
                    End If
                End If
                ' This test is separate from the one above, so a number found in both strings ends
                ' green, with its check set by the allowed-list rule.
                If WhiteGreen.Contains(ListView1.Items(i).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListView1.Items(i).ForeColor = Drawing.Color.Green
                        ListView1.Items(i).Checked = False
                    Else
                        ListView1.Items(i).ForeColor = Drawing.Color.Green
                        ListView1.Items(i).Checked = True
                    End If
                End If
            End With
            ' Yields to pending UI messages and repaints Main_Settings once per contact during the
            ' load.
            Application.DoEvents()
            Main_Settings.Refresh()
        Next

        ' Blacklist/White list setup concerning SIM Contacts 
        nameProperty.SetValue(MySimPhoneBook, "FirstName")
        ' Each SIM entry gives at most one row, with Text as the name and Address as the number,
        ' and the same area-code cut as the Outlook rows.
        For x = 0 To MySimPhoneBook.Count - 1
            Application.DoEvents()
            ' An error left from before this entry (the sort call above, or the previous row) is
            ' not this entry's.
            Err.Clear()
            _CeName = MySimPhoneBook(x).Text
            _CePhone = MySimPhoneBook(x).Address                             ' Once I have attributed number and name to substring
            AreaCodeText = Main_Settings.AreaCodeTxt.Text                                        ' ("_CePhone" and "_CeName") I put them into the List.
            AreaCodeLength = Main_Settings.AreaCodeTxt.TextLength
            If _CePhone.StartsWith(AreaCodeText) Then _CePhone = _CePhone.Substring(AreaCodeLength)
            ' With errors resumed, Err.Number is how a failed read or cut for this entry is
            ' detected. Such an entry adds no row, and its error is cleared.
            If Err.Number = 0 Then
                ListView2.CheckBoxes = True
                ListView2.Items.Add(New ListViewItem(New String() { _
                    Trim(_CeName), _
                            Trim(_CePhone)}))
            Else
                Err.Clear()
            End If

            ' If this entry added no row, ListIndex still points at the previous row, which is
            ' colored again with the same result.
            ListIndex = ListView2.Items.Count - 1

            With Main_Settings
                If BlackRed.Contains(ListView2.Items(ListIndex).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListView2.Items(ListIndex).ForeColor = Drawing.Color.Red
                        ListView2.Items(ListIndex).Checked = True
                    Else
                        ListView2.Items(ListIndex).ForeColor = Drawing.Color.Red
                        ListView2.Items(ListIndex).Checked = False
                    End If
                End If
                If WhiteGreen.Contains(ListView2.Items(ListIndex).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListView2.Items(ListIndex).ForeColor = Drawing.Color.Green
                        ListView2.Items(ListIndex).Checked = False
                    Else
                        ListView2.Items(ListIndex).ForeColor = Drawing.Color.Green
                        ListView2.Items(ListIndex).Checked = True
                    End If
                End If
            End With

        Next

    End Sub


    ''' <summary>
    ''' Rebuilds WhiteGreen and BlackRed from the list boxes and recolors every row of the given
    ''' view: blocked numbers red, allowed numbers green, others black and unchecked. Matching uses
    ''' String.Contains on the joined text, with no "|" added around the row's number.
    ''' </summary>
    Public Sub ColorizeAndCheck(ByVal ListViewX As ListView) ' This function colors and checks the list elements
        ' according to what is in the black/whitelists
        On Error Resume Next
        Dim Index As Integer

        ' Reset first, so entries removed from the lists since the last call no longer color any
        ' row.
        WhiteGreen = ""
        BlackRed = ""

        With Main_Settings

            For Index = 0 To .WhiteListBox.Items.Count - 1
                WhiteGreen = WhiteGreen & "|" & .WhiteListBox.Items(Index).ToString
            Next

            For Index = 0 To .BlackListBox.Items.Count - 1
                BlackRed = BlackRed & "|" & .BlackListBox.Items(Index).ToString
            Next

            For Index = 0 To ListViewX.Items.Count - 1
                ' ElseIf gives the block list priority here, so a number in both strings is shown
                ' red.
                If BlackRed.Contains(ListViewX.Items(Index).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListViewX.Items(Index).ForeColor = Drawing.Color.Red
                        ListViewX.Items(Index).Checked = True
                    Else
                        ListViewX.Items(Index).ForeColor = Drawing.Color.Red
                        ListViewX.Items(Index).Checked = False
                    End If
                ElseIf WhiteGreen.Contains(ListViewX.Items(Index).SubItems(1).Text) Then
                    If .BlackListBox.Visible = True Then
                        ListViewX.Items(Index).ForeColor = Drawing.Color.Green
                        ListViewX.Items(Index).Checked = False
                    Else
                        ListViewX.Items(Index).ForeColor = Drawing.Color.Green
                        ListViewX.Items(Index).Checked = True
                    End If
                Else
                    ListViewX.Items(Index).ForeColor = Drawing.Color.Black
                    ListViewX.Items(Index).Checked = False
                End If
            Next
        End With

        ' Clears the selection, walking SelectedIndices from the end because deselecting an item
        ' takes it out of that collection.
        For Index = ListViewX.SelectedIndices.Count - 1 To 0 Step -1
            ListViewX.Items(ListViewX.SelectedIndices(Index)).Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Runs whenever the form becomes active, including after Main_Settings has changed the lists.
    ''' Colors and checks are therefore recomputed for every row each time.
    ''' </summary>
    Private Sub ContactSelection_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ColorizeAndCheck(ListView1)
        ColorizeAndCheck(ListView2)
    End Sub

    ''' <summary>
    ''' Contacts are loaded once, when the form loads; later visits rely on Activated to refresh
    ''' colors and checks.
    ''' </summary>
    Private Sub ContactSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ContactLoad()
    End Sub


    ''' <summary>
    ''' Keeps a row checked when its number is in the list being edited, so a number can't be
    ''' removed from a list here. Select Case compares Me.Visible with each box's Visible in turn.
    ''' With the form shown and BlackListBox visible, z is BlackRed; with BlackListBox hidden and
    ''' WhiteListBox visible, z is WhiteGreen; if neither matches, z stays empty.
    ''' </summary>
    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        Dim z As String = ""
        On Error Resume Next

        Select Case Me.Visible
            Case Main_Settings.BlackListBox.Visible
                z = BlackRed
            Case Main_Settings.WhiteListBox.Visible
                z = WhiteGreen
        End Select

        ' Only a change away from Checked is inspected; checking a row is never blocked.
        If e.CurrentValue = Windows.Forms.CheckState.Checked Then
            If z.Contains(ListView1.Items(e.Index).SubItems(1).Text) Then e.NewValue = Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' The same rule for the SIM rows of ListView2.
    ''' </summary>
    Private Sub ListView2_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView2.ItemCheck
        Dim z As String = ""
        Select Case Me.Visible
            Case Main_Settings.BlackListBox.Visible
                z = BlackRed
            Case Main_Settings.WhiteListBox.Visible
                z = WhiteGreen
        End Select
        If e.CurrentValue = Windows.Forms.CheckState.Checked Then
            If z.Contains(ListView2.Items(e.Index).SubItems(1).Text) Then e.NewValue = Windows.Forms.CheckState.Checked
        End If
    End Sub

End Class
