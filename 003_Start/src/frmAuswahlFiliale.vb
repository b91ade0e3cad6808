' Builds a picker that lists every branch of the current shop from the MySQL table Filialen and
' lets the user choose one. The Load handler sets up the header, then reads the rows and adds one
' bordered panel per branch to FlowLayoutPanel1, holding a name label, an address label and an Ok
' button. All three controls in a row carry that row's FilialeID in Tag and share ok_Click, which
' copies the Tag into gFilialeID, sets DialogResult to OK and closes the form. The cancel button,
' Button1, ends the whole application.
Imports MySql.Data.MySqlClient

Public Class frmAuswahlFiliale

    ''' <summary>
    ''' These fields are reassigned for each row while the list is built, so afterwards they point
    ''' only at the last row's controls. The click handler reads the clicked control's own Tag, so
    ''' it never depends on these fields.
    ''' </summary>
    Dim Panel1Filiale As Panel
    Dim FilialName As Label
    Dim Adresse As Label
    Dim Ok As System.Windows.Forms.Button


    ''' <summary>
    ''' Header styling, header texts and the branch list each sit in their own Try. A failure in the
    ''' first two is swallowed and the list is still built; only a failure while building the list
    ''' is logged.
    ''' </summary>
    Private Sub frmAuswahlFiliale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = ProgrammIcon

            lblHeader.Text = "Bitte wählen Sie eine Filiale aus."
            SetFormHeader(panelHeader, panelHeaderLogo, lblHeaderLogo, lblHeader)

            ' Centres the header across the form's width. For example, a form 601 wide and a panel
            ' 500 wide give 50.5, which CInt rounds to the even value 50.
            Me.panelHeader.Left = CInt((Me.Width - panelHeader.Width) / 2)
            Me.BackColor = gBackcolor

            FlowLayoutPanel1.BackColor = gBackcolor
            Me.BackColor = gBackcolor
        Catch ex As Exception

        End Try

        Try
            SetClientText(Me.lblHeader.Text, "/ClientText/Start/StoreHeader")
            SetClientText(Me.Button1.Text, "/ClientText/Start/Cancel")

            Try
                If False Then
                    lblHeader.Text = "Herzlich Willkommen bei torriro." & vbCrLf & "Ihr Spezialist rund ums Bild."
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try


        Try
            If False Then

                Dim filiale, PLZ As String
                PLZ = ""
                filiale = ""
                Dim familyFont As System.Drawing.Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)

                Dim SQL As String
                SQL = "SELECT * FROM Filialen WHERE ShopID='" & ShopID & "' Order by PLZ"


                Using connection As New MySqlConnection(myConnectionString)
                    Dim command As New MySqlCommand(SQL, connection)
                    connection.Open()

                    Using myReader As MySqlDataReader = command.ExecuteReader()
                        Do While myReader.Read()
                            Try
                                PLZ = filiale
                                PLZ = myReader.Item("PLZ").ToString.Substring(0, 1)
                            Catch ex As Exception

                            End Try
                            If PLZ <> filiale Then
                                Panel1Filiale = New System.Windows.Forms.Panel
                                FilialName = New System.Windows.Forms.Label

                                Panel1Filiale.BackColor = gBackcolor
                                Panel1Filiale.Height = 32
                                Panel1Filiale.Width = 530
                                Panel1Filiale.BorderStyle = BorderStyle.Fixed3D

                                FilialName.Top = 1
                                FilialName.Left = 0
                                FilialName.Height = 30
                                FilialName.Width = 490
                                FilialName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                                FilialName.Font = familyFont
                                FilialName.ForeColor = gTextFeldColor

                                filiale = PLZ
                                FilialName.Text = "PLZ " & filiale

                                Panel1Filiale.Controls.Add(FilialName)
                                FlowLayoutPanel1.Controls.Add(Panel1Filiale)

                            End If

                            Panel1Filiale = New System.Windows.Forms.Panel
                            FilialName = New System.Windows.Forms.Label

                            Panel1Filiale.BackColor = gBackcolor
                            Panel1Filiale.Height = 32
                            Panel1Filiale.Width = 530
                            Panel1Filiale.BorderStyle = BorderStyle.Fixed3D

                            FilialName.Top = 1
                            FilialName.Left = 0
                            FilialName.Height = 30
                            FilialName.Width = 490
                            FilialName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                            FilialName.Font = familyFont
                            FilialName.ForeColor = gTextFeldColor

                            FilialName.Tag = myReader.Item("FilialeID").ToString

                            Ok = New System.Windows.Forms.Button

                            Try
                                FilialName.Text = FilialName.Text & myReader.Item("PLZ").ToString & " "
                            Catch ex As Exception

                            End Try
                            Try
                                FilialName.Text = FilialName.Text & myReader.Item("Ort").ToString & " | "
                            Catch ex As Exception

                            End Try

                            Try
                                FilialName.Text = FilialName.Text & myReader.Item("Firma").ToString & " "
                            Catch ex As Exception

                            End Try

                            Try
                                FilialName.Text = FilialName.Text & " "
                                FilialName.Text = FilialName.Text & myReader.Item("Name").ToString & " "
                            Catch ex As Exception

                            End Try
                            Try
                                FilialName.Text = FilialName.Text & " | "
                                FilialName.Text = FilialName.Text & myReader.Item("Strasse").ToString & " "
                            Catch ex As Exception

                            End Try


                            Ok.Top = 0
                            Ok.Left = 491
                            Ok.Height = 30
                            Ok.Width = 30

                            Ok.TextAlign = System.Drawing.ContentAlignment.TopCenter
                            Ok.Tag = myReader.Item("FilialeID").ToString
                            Ok.Text = "Ok"
                            Try
                                SetClientText(Ok.Text, "/ClientText/Start/Ok")
                            Catch ex As Exception

                            End Try
                            Ok.Font = familyFont
                            Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                            Ok.FlatStyle = Button1.FlatStyle
                            Ok.ForeColor = Button1.ForeColor
                            Ok.BackColor = Button1.BackColor

                            AddHandler Ok.Click, AddressOf ok_Click
                            AddHandler FilialName.Click, AddressOf ok_Click

                            Panel1Filiale.Controls.Add(FilialName)
                            Panel1Filiale.Controls.Add(Ok)

                            FlowLayoutPanel1.Controls.Add(Panel1Filiale)
                        Loop
                    End Using

                End Using
            Else

                ' One 14 pt font object is shared by both labels and the button of every row.
                Dim familyFont2 As System.Drawing.Font = New System.Drawing.Font("Arial", 14, System.Drawing.FontStyle.Regular)

                Dim SQL2 As String
                ' Selects all branch rows for the current ShopID. There is no ORDER BY, so rows
                ' appear in the order the server returns them.
                SQL2 = "SELECT * FROM Filialen WHERE ShopID='" & ShopID & "' "


                ' The Using blocks close the reader and the connection even when a row read throws
                ' and control jumps to the outer Catch.
                Using connection As New MySqlConnection(myConnectionString)
                    Dim command As New MySqlCommand(SQL2, connection)
                    connection.Open()

                    Using myReader As MySqlDataReader = command.ExecuteReader()
                        Do While myReader.Read()

                            ' Each row gets new controls. FlowLayoutPanel1 stacks the panels in
                            ' the order they are added.
                            Panel1Filiale = New System.Windows.Forms.Panel
                            FilialName = New System.Windows.Forms.Label
                            Adresse = New System.Windows.Forms.Label


                            Ok = New System.Windows.Forms.Button

                            Panel1Filiale.BackColor = gBackcolor
                            ' Row layout inside a 530 by 80 panel: the name fills x 0 to 220 and
                            ' the address fills 220 to 450. The 60 by 60 button sits at x 460 with
                            ' a top of 10, which leaves a 10 pixel margin above and below it.
                            Panel1Filiale.Height = 80
                            Panel1Filiale.Width = 530
                            Panel1Filiale.BorderStyle = BorderStyle.Fixed3D

                            FilialName.Top = 0
                            FilialName.Left = 0
                            FilialName.Height = 80
                            FilialName.Width = 220
                            FilialName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                            FilialName.Font = familyFont2
                            FilialName.ForeColor = gTextFeldColor

                            Adresse.Top = 0
                            Adresse.Left = FilialName.Width
                            Adresse.Height = 80
                            Adresse.Width = 230
                            Adresse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                            Adresse.Font = familyFont2
                            Adresse.ForeColor = gTextFeldColor

                            ' Every column read has its own Try, so a missing or failing column
                            ' only drops that part of the text. Firma assigns rather than appends
                            ' and so starts the name block. With Firma "A", Name "B" and Name1
                            ' "C", the label shows three lines: "A", "B", "C".
                            Try
                                FilialName.Text = myReader.Item("Firma").ToString & vbCrLf
                            Catch ex As Exception

                            End Try

                            Try
                                FilialName.Text = FilialName.Text & myReader.Item("Name").ToString & vbCrLf
                            Catch ex As Exception

                            End Try
                            Try
                                FilialName.Text = FilialName.Text & myReader.Item("Name1").ToString
                            Catch ex As Exception

                            End Try

                            ' The address block is the street on the first line, then the
                            ' postcode, two spaces and the town. For example, "Str. 1", "12345"
                            ' and "X" give "Str. 1" and "12345  X" on two lines.
                            Try
                                Adresse.Text = myReader.Item("Strasse").ToString & vbCrLf
                            Catch ex As Exception

                            End Try
                            Try
                                Adresse.Text = Adresse.Text & myReader.Item("PLZ").ToString & "  "
                            Catch ex As Exception

                            End Try
                            Try
                                Adresse.Text = Adresse.Text & myReader.Item("Ort").ToString
                            Catch ex As Exception

                            End Try


                            Ok.Top = 10
                            Ok.Left = 460
                            Ok.Height = 60
                            Ok.Width = 60

                            Ok.TextAlign = System.Drawing.ContentAlignment.TopCenter
                            ' This read is not inside its own Try, so a missing FilialeID column
                            ' ends the whole loop. It is logged below, and rows added before it
                            ' stay in the list. The name and the address choose the branch like
                            ' the button, so they carry the same Tag.
                            Ok.Tag = myReader.Item("FilialeID").ToString
                            ' The label Tags copy the button's value. Because of this, a click
                            ' anywhere on the row yields the same FilialeID.
                            FilialName.Tag = Ok.Tag
                            Adresse.Tag = Ok.Tag
                            ' "Ok" is the fallback caption. If SetClientText throws, the button
                            ' keeps it.
                            Ok.Text = "Ok"
                            Try
                                SetClientText(Ok.Text, "/ClientText/Start/Ok")
                            Catch ex As Exception

                            End Try

                            Ok.Font = familyFont2
                            Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                            ' Each row button copies its flat style and colours from Button1, so
                            ' it looks like the cancel button.
                            Ok.FlatStyle = Button1.FlatStyle
                            Ok.ForeColor = Button1.ForeColor
                            Ok.BackColor = Button1.BackColor

                            ' One handler serves the button and both labels. It tells them apart
                            ' only by the sender, whose Tag holds the FilialeID.
                            AddHandler Ok.Click, AddressOf ok_Click
                            AddHandler Adresse.Click, AddressOf ok_Click
                            AddHandler FilialName.Click, AddressOf ok_Click

                            Panel1Filiale.Controls.Add(FilialName)
                            Panel1Filiale.Controls.Add(Adresse)
                            Panel1Filiale.Controls.Add(Ok)

                            FlowLayoutPanel1.Controls.Add(Panel1Filiale)
                        Loop
                    End Using

                End Using


            End If

        Catch ex As Exception
            ' This also catches a failure to open the connection or run the query. In that case no
            ' rows are added, and the form shows only the header and Button1.
            LogDB("pwStartBilderOffline Bildstudio Musterstadt", "GetFilialen", LogType.Exception, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks on every row control. sender is typed Object, so sender.tag is resolved at
    ''' run time and returns the FilialeID string stored while building the list. Setting
    ''' DialogResult to OK before Close lets a caller that opened the form with ShowDialog see that
    ''' a branch was chosen.
    ''' </summary>
    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Any error here, such as a failed conversion to the type of gFilialeID, is logged. In
            ' that case the form stays open.
            gFilialeID = sender.tag
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MainExeptionLog(Me.Name & " Thumb_Click Exception", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' End stops the whole application at once instead of returning a result to the caller. Finally
    ''' blocks and Dispose calls elsewhere do not run.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

End Class
