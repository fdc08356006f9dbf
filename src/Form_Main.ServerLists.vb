' Builds the clickable server and country rows of the main form's two lists, and handles the mouse
' events that highlight, select and bookmark them. Each row is a panel holding a label, a flag
' image and a star, plus a user-count label in the server list. Every control's Tag holds the row
' index, so each handler can find its row in the All* lists from the sender alone. A click records
' the choice in AllList.Selectedsvr, which the hover and leave handlers read so the selected row
' keeps its colour. Star clicks hand the row to AddSvrLst_Favoris, and PresentFavorisByID decides
' whether a star stays filled.
Imports BriteVan.Theme
Imports System.ServiceProcess
Imports System
Imports Newtonsoft.Json
Imports System.Drawing.Drawing2D

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one row to the server list: texte is the shown name, country names the flag resource
    ''' and NBUsers is the user count.
    ''' </summary>
    Public Sub AddSvrLst_Details(texte As String, country As String, NBUsers As Integer)

        ' The array's upper bound is the index of the next row to build, because each call ends by
        ' growing the array one slot past the row it filled.
        Dim idtocreate As Integer = UBound(Pnl_Details)
        ReDim Pnl_Details(idtocreate)

        Pnl_Details(idtocreate).Pnl = New Panel
        Pnl_Details(idtocreate).lbl = New Label
        Pnl_Details(idtocreate).img = New PictureBox
        Pnl_Details(idtocreate).Star = New PictureBox
        Pnl_Details(idtocreate).NBUsers = New Label

        With Pnl_Details(idtocreate).Pnl
            .Size = New Size(680, 50)
            ' Rows stack downward 50 pixels apart, matching the panel height; for example, index 3
            ' sits at y = 150.
            .Location = New Point(1, idtocreate * 50)
            .Visible = True
            ' Every control in the row gets the same Tag, so a handler gets the row index
            ' whichever child raised the event.
            .Tag = idtocreate
        End With

        With Pnl_Details(idtocreate).lbl
            .Size = New Size(150, 20)
            .Location = New Point(75, 15)
            .Visible = True
            .Text = texte
            .Tag = idtocreate
        End With

        With Pnl_Details(idtocreate).img
            .Location = New Point(30, 17)
            ' The flag is looked up by resource name from the country string; if no resource has
            ' that name, GetObject returns Nothing and no image is shown.
            .Image = My.Resources.ResourceManager.GetObject(country)
            .Size = New Size(32, 21)
            .Visible = True
            .Tag = idtocreate
        End With

        With Pnl_Details(idtocreate).Star
            .Location = New Point(625, 7)
            .Image = My.Resources.Resources.star
            .Size = New Size(32, 41)
            .Visible = True
            .Tag = idtocreate
        End With

        With Pnl_Details(idtocreate).NBUsers
            .Location = New Point(300, 19)
            ' For example, a count of 12 reads "12 Utilisateurs".
            .Text = NBUsers & " Utilisateurs"
            .Font = New Font("Segoe UI", 8, FontStyle.Regular)
            .Size = New Size(120, 20)
            .Visible = True
            .ForeColor = Color.FromArgb(192, 192, 192)
            .Tag = idtocreate
        End With


        ' The handlers index the All* lists with the array index taken from Tag, so these lists
        ' must grow in step with Pnl_Details, one entry per row in the same order.
        pnldetails.Controls.Add(Pnl_Details(idtocreate).Pnl)
        Pnl_Details(idtocreate).Pnl.Controls.Add(Pnl_Details(idtocreate).lbl)
        Pnl_Details(idtocreate).Pnl.Controls.Add(Pnl_Details(idtocreate).img)
        Pnl_Details(idtocreate).Pnl.Controls.Add(Pnl_Details(idtocreate).Star)
        Pnl_Details(idtocreate).Pnl.Controls.Add(Pnl_Details(idtocreate).NBUsers)

        AllPanels_Details.Add(Pnl_Details(idtocreate).Pnl)
        AllLbl_Details.Add(Pnl_Details(idtocreate).lbl)
        Allstar_Details.Add(Pnl_Details(idtocreate).Star)
        AllNBUsers_Details.Add(Pnl_Details(idtocreate).NBUsers)

        ' Wiring every child to the same hover, leave and click handlers makes the whole row act
        ' as one target; the star alone gets its own handlers so that it can toggle the favourite.
        AddHandler Pnl_Details(idtocreate).Pnl.MouseHover, AddressOf Pnl_Details_MouseHover
        AddHandler Pnl_Details(idtocreate).img.MouseHover, AddressOf Pnl_Details_MouseHover
        AddHandler Pnl_Details(idtocreate).lbl.MouseHover, AddressOf Pnl_Details_MouseHover
        AddHandler Pnl_Details(idtocreate).NBUsers.MouseHover, AddressOf Pnl_Details_MouseHover
        AddHandler Pnl_Details(idtocreate).Star.MouseHover, AddressOf Pnl_DetailsStar_MouseHover

        AddHandler Pnl_Details(idtocreate).Star.MouseLeave, AddressOf Pnl_DetailsStar_MouseLeave
        AddHandler Pnl_Details(idtocreate).Pnl.MouseLeave, AddressOf Pnl_Details_MouseLeave
        AddHandler Pnl_Details(idtocreate).img.MouseLeave, AddressOf Pnl_Details_MouseLeave
        AddHandler Pnl_Details(idtocreate).lbl.MouseLeave, AddressOf Pnl_Details_MouseLeave
        AddHandler Pnl_Details(idtocreate).NBUsers.MouseLeave, AddressOf Pnl_Details_MouseLeave

        AddHandler Pnl_Details(idtocreate).Pnl.Click, AddressOf Pnl_Details_Click
        AddHandler Pnl_Details(idtocreate).img.Click, AddressOf Pnl_Details_Click
        AddHandler Pnl_Details(idtocreate).lbl.Click, AddressOf Pnl_Details_Click
        AddHandler Pnl_Details(idtocreate).NBUsers.Click, AddressOf Pnl_Details_Click

        AddHandler Pnl_Details(idtocreate).Star.Click, AddressOf Pnl_DetailsStar_Click

        ' Grows the array by one so that the next call's UBound points at a fresh slot.
        ReDim Pnl_Details(idtocreate + 1)

    End Sub


    ''' <summary>
    ''' Works the same way as AddSvrLst_Details, but for the country list, with a slightly wider
    ''' label and no user-count label.
    ''' </summary>
    Public Sub AddSvrLst_Country(texte As String, country As String)


        Dim idtocreate As Integer
        idtocreate = UBound(Pnl_Country)
        ReDim Pnl_Country(idtocreate)

        Pnl_Country(idtocreate).Pnl = New Panel
        Pnl_Country(idtocreate).lbl = New Label
        Pnl_Country(idtocreate).img = New PictureBox
        Pnl_Country(idtocreate).Star = New PictureBox


        With Pnl_Country(idtocreate).Pnl
            .Size = New Size(680, 50)
            .Location = New Point(1, idtocreate * 50)
            .Visible = True
            .Tag = idtocreate
        End With

        With Pnl_Country(idtocreate).lbl
            .Size = New Size(160, 20)
            .Location = New Point(65, 15)
            .Visible = True
            .Text = texte
            .Tag = idtocreate
        End With

        With Pnl_Country(idtocreate).img
            .Location = New Point(30, 17)
            .Image = My.Resources.ResourceManager.GetObject(country)
            .Size = New Size(32, 21)
            .Visible = True
            .Tag = idtocreate
        End With

        With Pnl_Country(idtocreate).Star
            .Location = New Point(625, 7)
            .Image = My.Resources.Resources.star
            .Size = New Size(32, 41)
            .Visible = True
            .Tag = idtocreate
        End With

        pnlcountry.Controls.Add(Pnl_Country(idtocreate).Pnl)
        Pnl_Country(idtocreate).Pnl.Controls.Add(Pnl_Country(idtocreate).lbl)
        Pnl_Country(idtocreate).Pnl.Controls.Add(Pnl_Country(idtocreate).img)
        Pnl_Country(idtocreate).Pnl.Controls.Add(Pnl_Country(idtocreate).Star)

        AllPanels_Country.Add(Pnl_Country(idtocreate).Pnl)
        AllLbl_Country.Add(Pnl_Country(idtocreate).lbl)
        Allstar_Country.Add(Pnl_Country(idtocreate).Star)

        AddHandler Pnl_Country(idtocreate).Pnl.MouseHover, AddressOf Pnl_Country_MouseHover
        AddHandler Pnl_Country(idtocreate).Star.MouseHover, AddressOf Pnl_CountryStar_MouseHover
        AddHandler Pnl_Country(idtocreate).img.MouseHover, AddressOf Pnl_Country_MouseHover
        AddHandler Pnl_Country(idtocreate).lbl.MouseHover, AddressOf Pnl_Country_MouseHover

        AddHandler Pnl_Country(idtocreate).Pnl.MouseLeave, AddressOf Pnl_Country_MouseLeave
        AddHandler Pnl_Country(idtocreate).img.MouseLeave, AddressOf Pnl_Country_MouseLeave
        AddHandler Pnl_Country(idtocreate).lbl.MouseLeave, AddressOf Pnl_Country_MouseLeave
        AddHandler Pnl_Country(idtocreate).Star.MouseLeave, AddressOf Pnl_CountryStar_MouseLeave

        AddHandler Pnl_Country(idtocreate).Pnl.Click, AddressOf Pnl_Country_Click

        AddHandler Pnl_Country(idtocreate).img.Click, AddressOf Pnl_Country_Click
        AddHandler Pnl_Country(idtocreate).lbl.Click, AddressOf Pnl_Country_Click

        AddHandler Pnl_Country(idtocreate).Star.Click, AddressOf Pnl_CountryStar_Click

        ReDim Pnl_Country(idtocreate + 1)

    End Sub


    ''' <summary>
    ''' Selects a server row; the Tag index is also used as the index into AllList.Svrs.Serveurs, so
    ''' rows must be added in the same order as that collection.
    ''' </summary>
    Private Sub Pnl_Details_Click(sender As Object, e As EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        ' Runs before the new choice is recorded and its row is coloured.
        RemoveChoice()

        ' TypeChoice is stored with the index because both lists number their rows from 0, so
        ' index 2 in Details and index 2 in Country are different rows.
        AllList.Selectedsvr.OriginID = id
        AllList.Selectedsvr.LongName = AllList.Svrs.Serveurs(id).LongName
        AllList.Selectedsvr.Country_ISO = AllList.Svrs.Serveurs(id).Country_ISO
        AllList.Selectedsvr.TypeChoice = "Details"

        ' The green background and white text mark the selected row; the hover and leave handlers
        ' leave this row alone while it stays selected.
        AllPanels_Details(id).BackColor = Color.FromArgb(151, 193, 144)
        AllLbl_Details(id).ForeColor = Color.White
        AllNBUsers_Details(id).ForeColor = Color.White

    End Sub

    Private Sub Pnl_Details_MouseHover(sender As Object, e As System.EventArgs)
        Dim id As String
        id = CType(sender, Control).Tag

        ' Highlights unless this exact row is the current choice: either the index differs or the
        ' selection belongs to the other list. For example, with Details row 2 selected, hovering
        ' Country row 2 still highlights.
        If AllList.Selectedsvr.OriginID <> id Or AllList.Selectedsvr.TypeChoice <> "Details" Then

            AllPanels_Details(id).BackColor = Color.FromArgb(240, 240, 240)
            Me.Cursor = Cursors.Hand

        End If

    End Sub

    ''' <summary>
    ''' Restores the white background on any row except the selected one, so leaving the chosen row
    ''' keeps it green.
    ''' </summary>
    Private Sub Pnl_Details_MouseLeave(sender As Object, e As System.EventArgs)
        Dim id As String
        id = CType(sender, Control).Tag

        If AllList.Selectedsvr.OriginID <> id Or AllList.Selectedsvr.TypeChoice <> "Details" Then

            AllPanels_Details(id).BackColor = Color.FromArgb(255, 255, 255)

        End If
        ' The cursor is reset even for the selected row, because the hover handlers can set Hand
        ' without changing the colour.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Previews the favourite state by showing a filled star while the pointer is over it.
    ''' </summary>
    Private Sub Pnl_DetailsStar_MouseHover(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        Me.Cursor = Cursors.Hand

        Allstar_Details(id).Image = My.Resources.Resources.star_full


    End Sub

    Private Sub Pnl_DetailsStar_MouseLeave(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        ' Reverts to the empty star only if the row is not already a favourite, so a bookmarked
        ' row keeps its filled star.
        If PresentFavorisByID(id, "Details") = False Then

            Allstar_Details(id).Image = My.Resources.Resources.star

        End If

    End Sub

    ''' <summary>
    ''' Marks the row as a favourite; the presence check means repeated clicks add it only once.
    ''' </summary>
    Private Sub Pnl_DetailsStar_Click(sender As Object, e As EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        Allstar_Details(id).Image = My.Resources.Resources.star_full
        ' The star is filled before this check, so it shows filled whether or not the row was
        ' already a favourite.
        If PresentFavorisByID(id, "Details") = False Then

            AddSvrLst_Favoris(AllList.Svrs.Serveurs(id).LongName, AllList.Svrs.Serveurs(id).Country_ISO, id, "Details", True)

        End If

    End Sub

    ''' <summary>
    ''' Country-list version of the server hover rule, comparing against a TypeChoice of "Country".
    ''' </summary>
    Private Sub Pnl_Country_MouseHover(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        If AllList.Selectedsvr.OriginID <> id Or AllList.Selectedsvr.TypeChoice <> "Country" Then

            AllPanels_Country(id).BackColor = Color.FromArgb(240, 240, 240)
            Me.Cursor = Cursors.Hand


        End If

    End Sub
    ''' <summary>
    ''' Same as the server leave handler: the selected country row keeps its colour, and the cursor
    ''' is always reset.
    ''' </summary>
    Private Sub Pnl_Country_MouseLeave(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        If AllList.Selectedsvr.OriginID <> id Or AllList.Selectedsvr.TypeChoice <> "Country" Then

            AllPanels_Country(id).BackColor = Color.FromArgb(255, 255, 255)

        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fills the country star while the pointer is over it, as in the server list.
    ''' </summary>
    Private Sub Pnl_CountryStar_MouseHover(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        Me.Cursor = Cursors.Hand

        Allstar_Country(id).Image = My.Resources.Resources.star_full


    End Sub

    ''' <summary>
    ''' The empty star comes back only when the country row is not stored as a favourite under
    ''' "Country".
    ''' </summary>
    Private Sub Pnl_CountryStar_MouseLeave(sender As Object, e As System.EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        If PresentFavorisByID(id, "Country") = False Then

            Allstar_Country(id).Image = My.Resources.Resources.star

        End If

    End Sub

    ''' <summary>
    ''' Selects a country row; the Tag index reads AllList.Country.Country, so rows must follow that
    ''' collection's order.
    ''' </summary>
    Private Sub Pnl_Country_Click(sender As Object, e As EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        RemoveChoice()

        AllList.Selectedsvr.OriginID = id
        ' For a country choice, the country's ShortName fills the Country_ISO field that a server
        ' choice fills from Country_ISO.
        AllList.Selectedsvr.LongName = AllList.Country.Country(id).LongName
        AllList.Selectedsvr.Country_ISO = AllList.Country.Country(id).ShortName
        AllList.Selectedsvr.TypeChoice = "Country"


        AllPanels_Country(id).BackColor = Color.FromArgb(151, 193, 144)
        AllLbl_Country(id).ForeColor = Color.White

    End Sub

    ''' <summary>
    ''' Adds the country to the favourites once, passing "Country" so PresentFavorisByID can tell it
    ''' apart from a server row with the same index.
    ''' </summary>
    Private Sub Pnl_CountryStar_Click(sender As Object, e As EventArgs)

        Dim id As String
        id = CType(sender, Control).Tag

        Allstar_Country(id).Image = My.Resources.Resources.star_full
        If PresentFavorisByID(id, "Country") = False Then

            AddSvrLst_Favoris(AllList.Country.Country(id).LongName, AllList.Country.Country(id).ShortName, id, "Country", True)

        End If


    End Sub

End Class
