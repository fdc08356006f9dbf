' Builds and maintains the main form's favourites list, where each favourite is a 50-pixel row
' panel holding a label, a flag image and a star, stacked inside pnlfavoris. Pnl_Favoris,
' AllPanels_Favoris, AllLbl_Favoris, Allstar_Favoris and AllList.Favoris are kept aligned by
' index, and every control carries its row index in Tag, which the event handlers use to reach the
' right entry. Adding appends a row and saves. Removing adjusts tray and selection state, clears
' the layout and rebuilds every remaining row with fresh indices before saving. Persistence is the
' JSON of AllList.Favoris in the current user's registry.
Imports Newtonsoft.Json
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one favourite row at the end of the list. OriginID indexes the source list named by
    ''' FromList ("Country" or "Details"), from which the long and short names are copied. Pass
    ''' AddOrigin False when the entry is already in AllList.Favoris, so it is not added twice and
    ''' that list stays aligned with Pnl_Favoris.
    ''' </summary>
    Public Sub AddSvrLst_Favoris(texte As String, Fcountry As String, OriginID As Integer, FromList As String, Optional AddOrigin As Boolean = True)

        ' The new row's index is the current row count, so it lands after the last row; with 3
        ' rows it gets ID 3.
        Dim ID As Integer = Pnl_Favoris.Count

        Dim f As New Pnl_Details_str With {
            .Pnl = New Panel,
            .lbl = New Label,
            .img = New PictureBox,
            .Star = New PictureBox,
            .OriginID = OriginID,
            .FromList = FromList
        }

        Dim Favo_LongName As String = ""
        Dim Favo_ShortName As String = ""
        If FromList = "Country" Then
            Favo_LongName = AllList.Country.Country(OriginID).LongName
            Favo_ShortName = AllList.Country.Country(OriginID).ShortName
        ElseIf FromList = "Details" Then
            Favo_LongName = AllList.Svrs.Serveurs(OriginID).LongName
            Favo_ShortName = AllList.Svrs.Serveurs(OriginID).ShortName
        End If

        If AddOrigin = True Then
            AllList.Favoris.Add(New AllList.Favoris_str With {.TypeChoice = FromList, .LongName = Favo_LongName, .ShortName = Favo_ShortName})
        End If

        With f.Pnl
            .Size = New Size(680, 50)
            ' Rows are stacked 50 pixels apart by index; ID 3 sits at y = 150 of the list, wherever
            ' it is scrolled.
            .Location = New Point(1, ID * 50 + pnlfavoris.AutoScrollPosition.Y)
            .Visible = True
            .Tag = ID
        End With

        With f.lbl
            .Size = New Size(150, 20)
            .Location = New Point(75, 15)
            .Visible = True
            .Text = texte
            .Tag = ID
        End With

        With f.img
            .Location = New Point(30, 17)
            ' The flag image is looked up by the resource name given in Fcountry; the star starts
            ' full to mark the entry as a favourite.
            .Image = My.Resources.ResourceManager.GetObject(Fcountry)
            .Size = New Size(32, 21)
            .Visible = True
            .Tag = ID
        End With

        With f.Star
            .Location = New Point(625, 7)
            .Image = My.Resources.star_full
            .Size = New Size(32, 41)
            .Visible = True
            .Tag = ID
        End With

        pnlfavoris.Controls.Add(f.Pnl)
        f.Pnl.Controls.Add(f.lbl)
        f.Pnl.Controls.Add(f.img)
        f.Pnl.Controls.Add(f.Star)

        ' Appended at position ID, since the handlers index these lists with the Tag value.
        AllPanels_Favoris.Add(f.Pnl)
        AllLbl_Favoris.Add(f.lbl)
        Allstar_Favoris.Add(f.Star)

        ' The label and flag share the panel's hover, leave and click handlers so the whole row
        ' acts as one target; the star gets its own handlers.
        AddHandler f.Pnl.MouseHover, AddressOf Pnl_Favoris_MouseHover
        AddHandler f.Star.MouseHover, AddressOf Pnl_FavorisStar_MouseHover
        AddHandler f.img.MouseHover, AddressOf Pnl_Favoris_MouseHover
        AddHandler f.lbl.MouseHover, AddressOf Pnl_Favoris_MouseHover

        AddHandler f.Pnl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        AddHandler f.Star.MouseLeave, AddressOf Pnl_FavorisStar_MouseLeave
        AddHandler f.img.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        AddHandler f.lbl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave

        AddHandler f.Pnl.Click, AddressOf Pnl_Favoris_Click
        AddHandler f.img.Click, AddressOf Pnl_Favoris_Click
        AddHandler f.lbl.Click, AddressOf Pnl_Favoris_Click

        AddHandler f.Star.Click, AddressOf Pnl_FavorisStar_Click

        pnlfavoris.VerticalScroll.Value = 0
        pnlfavoris.VerticalScroll.Value = 0
        ' Added last so that Pnl_Favoris.Count still equalled ID while the row was being built.
        Pnl_Favoris.Add(f)

        SaveFavoris()

    End Sub

    ''' <summary>
    ''' Re-attaches an already built row at index ID after the layout was cleared: it repositions
    ''' and retags the row for its new index and appends its controls to the parallel lists. Callers
    ''' must go in ascending order from 0 with those lists empty, so each appended position equals
    ''' ID.
    ''' </summary>
    Public Sub AddSvrLst_Favoris_Existant(ID As Integer)

        Dim p As Panel = Pnl_Favoris(ID).Pnl

        With p
            ' No scroll offset is added here, unlike in AddSvrLst_Favoris; row 2 goes at y = 100.
            .Location = New Point(0, ID * 50)
            .Tag = ID
        End With
        Pnl_Favoris(ID).lbl.Tag = ID
        Pnl_Favoris(ID).img.Tag = ID
        Pnl_Favoris(ID).Star.Tag = ID

        pnlfavoris.Controls.Add(Pnl_Favoris(ID).Pnl)
        Pnl_Favoris(ID).Pnl.Controls.Add(Pnl_Favoris(ID).lbl)
        Pnl_Favoris(ID).Pnl.Controls.Add(Pnl_Favoris(ID).img)
        Pnl_Favoris(ID).Pnl.Controls.Add(Pnl_Favoris(ID).Star)

        AllPanels_Favoris.Add(Pnl_Favoris(ID).Pnl)
        AllLbl_Favoris.Add(Pnl_Favoris(ID).lbl)
        Allstar_Favoris.Add(Pnl_Favoris(ID).Star)

        AddHandler Pnl_Favoris(ID).Pnl.MouseHover, AddressOf Pnl_Favoris_MouseHover
        AddHandler Pnl_Favoris(ID).Star.MouseHover, AddressOf Pnl_FavorisStar_MouseHover
        AddHandler Pnl_Favoris(ID).img.MouseHover, AddressOf Pnl_Favoris_MouseHover
        AddHandler Pnl_Favoris(ID).lbl.MouseHover, AddressOf Pnl_Favoris_MouseHover

        AddHandler Pnl_Favoris(ID).Pnl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        AddHandler Pnl_Favoris(ID).Star.MouseLeave, AddressOf Pnl_FavorisStar_MouseLeave
        AddHandler Pnl_Favoris(ID).img.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        AddHandler Pnl_Favoris(ID).lbl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave

        AddHandler Pnl_Favoris(ID).Pnl.Click, AddressOf Pnl_Favoris_Click
        AddHandler Pnl_Favoris(ID).img.Click, AddressOf Pnl_Favoris_Click
        AddHandler Pnl_Favoris(ID).lbl.Click, AddressOf Pnl_Favoris_Click

        AddHandler Pnl_Favoris(ID).Star.Click, AddressOf Pnl_FavorisStar_Click

    End Sub

    ''' <summary>
    ''' Selects the clicked favourite. The Tag gives the row index, which also indexes
    ''' AllList.Favoris. RemoveChoice runs first, then the selection is filled in and the row is
    ''' painted green with white text. Any failure shows a message box instead of propagating.
    ''' </summary>
    Private Sub Pnl_Favoris_Click(sender As Object, e As EventArgs)
        Try
            Dim ID As String = CType(sender, Control).Tag
            RemoveChoice()
            AllList.Selectedsvr.OriginID = ID
            AllList.Selectedsvr.LongName = AllList.Favoris(ID).LongName
            ' Takes the first two characters of ShortName as the country code; a shorter name
            ' yields only the characters it has.
            AllList.Selectedsvr.Country_ISO = Mid(AllList.Favoris(ID).ShortName, 1, 2)
            AllList.Selectedsvr.TypeChoice = "Favoris"
            AllPanels_Favoris(ID).BackColor = Color.FromArgb(151, 193, 144)
            AllLbl_Favoris(ID).ForeColor = Color.White
        Catch ex As Exception
            MsgBox("Problème lors de la modification")
        End Try
    End Sub
    ''' <summary>
    ''' Hover shading and the hand cursor apply only when the row is not the selected favourite, so
    ''' the selected row keeps its green colour.
    ''' </summary>
    Private Sub Pnl_Favoris_MouseHover(sender As Object, e As EventArgs)
        Dim ID As String = CType(sender, Control).Tag
        If AllList.Selectedsvr.OriginID <> ID Or AllList.Selectedsvr.TypeChoice <> "Favoris" Then
            AllPanels_Favoris(ID).BackColor = Color.FromArgb(240, 240, 240)
            Cursor = Cursors.Hand
        End If

    End Sub
    ''' <summary>
    ''' Restores white except on the selected row; the cursor is reset in every case.
    ''' </summary>
    Private Sub Pnl_Favoris_MouseLeave(sender As Object, e As EventArgs)
        Dim ID As String = CType(sender, Control).Tag
        If AllList.Selectedsvr.OriginID <> ID Or AllList.Selectedsvr.TypeChoice <> "Favoris" Then
            AllPanels_Favoris(ID).BackColor = Color.FromArgb(255, 255, 255)
        End If
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Shows the empty star while hovered, since a click removes the favourite; leaving restores
    ''' the full star.
    ''' </summary>
    Private Sub Pnl_FavorisStar_MouseHover(sender As Object, e As EventArgs)
        Dim ID As String = CType(sender, Control).Tag
        Allstar_Favoris(ID).Image = My.Resources.star
    End Sub
    Private Sub Pnl_FavorisStar_MouseLeave(sender As Object, e As EventArgs)
        Dim ID As String = CType(sender, Control).Tag
        Allstar_Favoris(ID).Image = My.Resources.star_full
    End Sub
    Private Sub Pnl_FavorisStar_Click(sender As Object, e As EventArgs)
        Dim ID As String = CType(sender, Control).Tag
        RemoveFavoris(ID)
    End Sub
    ''' <summary>
    ''' Removes the favourite at row index ID and keeps every index-based structure consistent. It
    ''' clears tray and registry state that refers to this entry, fixes the current selection,
    ''' detaches handlers, empties the parallel lists, restores the empty star on the source row,
    ''' removes the entry from AllList.Favoris and Pnl_Favoris, then rebuilds all remaining rows so
    ''' their Tags and positions match their new indices.
    ''' </summary>
    Public Sub RemoveFavoris(ID As Integer)

        ' The last-used server is stored as JSON. If the tray's second label matches this
        ' favourite and that stored entry was a favourite, it is cleared and the second tray entry
        ' hidden.
        Dim lastconf As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", "")

        Dim s As String
        If lastconf <> "" Then
            s = CStr(lastconf)
            Dim LastSvr As AllList.SelectedSvr_Str = JsonConvert.DeserializeObject(Of AllList.SelectedSvr_Str)(s)
            If AllList.FrmSystray.lbl_serv2.Text = Pnl_Favoris(ID).lbl.Text And LastSvr.TypeChoice = "Favoris" Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", "")
                AllList.FrmSystray.pnl_serv2.Visible = False
            End If
        End If

        ' If the tray's first entry shows this favourite while the current choice is a favourite,
        ' both tray entries are hidden and the stored last server is cleared.
        If AllList.FrmSystray.lbl_serv1.Text = Pnl_Favoris(ID).lbl.Text And AllList.Selectedsvr.TypeChoice = "Favoris" Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", "")
            AllList.FrmSystray.pnl_serv1.Visible = False
            AllList.FrmSystray.pnl_serv2.Visible = False
        End If

        ' Removing the selected favourite resets the selection with OriginID -1, which no row
        ' index equals, and clears the stored server.
        If AllList.Selectedsvr.OriginID = ID And AllList.Selectedsvr.TypeChoice = "Favoris" Then
            AllList.Selectedsvr.OriginID = -1
            AllList.Selectedsvr.LongName = 1
            AllList.Selectedsvr.TypeChoice = 1
            AllList.Selectedsvr.Country_ISO = 1
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", "")
        ElseIf AllList.Selectedsvr.TypeChoice = "Favoris" Then
            ' A selected favourite after the removed one shifts down with the list: selected 4,
            ' removing 2, leaves it at 3, which is the same entry.
            If AllList.Selectedsvr.OriginID > ID Then
                AllList.Selectedsvr.OriginID -= 1
            End If
        End If

        RemoveHandler Pnl_Favoris(ID).Pnl.MouseHover, AddressOf Pnl_Favoris_MouseHover
        RemoveHandler Pnl_Favoris(ID).Star.MouseHover, AddressOf Pnl_FavorisStar_MouseHover
        RemoveHandler Pnl_Favoris(ID).img.MouseHover, AddressOf Pnl_Favoris_MouseHover
        RemoveHandler Pnl_Favoris(ID).lbl.MouseHover, AddressOf Pnl_Favoris_MouseHover

        RemoveHandler Pnl_Favoris(ID).Pnl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        RemoveHandler Pnl_Favoris(ID).Star.MouseLeave, AddressOf Pnl_FavorisStar_MouseLeave
        RemoveHandler Pnl_Favoris(ID).img.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
        RemoveHandler Pnl_Favoris(ID).lbl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave

        RemoveHandler Pnl_Favoris(ID).Pnl.Click, AddressOf Pnl_Favoris_Click
        RemoveHandler Pnl_Favoris(ID).img.Click, AddressOf Pnl_Favoris_Click
        RemoveHandler Pnl_Favoris(ID).lbl.Click, AddressOf Pnl_Favoris_Click

        RemoveHandler Pnl_Favoris(ID).Star.Click, AddressOf Pnl_FavorisStar_Click

        ' Emptied here and refilled by AddSvrLst_Favoris_Existant below, so list positions match
        ' the new indices.
        AllPanels_Favoris.Clear()
        AllLbl_Favoris.Clear()
        Allstar_Favoris.Clear()

        ' The source list's star for this entry goes back to empty, since it is no longer a
        ' favourite.
        If Pnl_Favoris(ID).FromList = "Country" Then
            Allstar_Country(Pnl_Favoris(ID).OriginID).Image = My.Resources.star
        Else
            Allstar_Details(Pnl_Favoris(ID).OriginID).Image = My.Resources.star
        End If

        AllList.Favoris.RemoveAt(ID)
        Dim i As Integer = 0

        ' Detaches handlers from every row, including row ID again, so re-adding them during the
        ' rebuild does not attach them twice.
        For Each item In Pnl_Favoris
            RemoveHandler Pnl_Favoris(i).Pnl.MouseHover, AddressOf Pnl_Favoris_MouseHover
            RemoveHandler Pnl_Favoris(i).Star.MouseHover, AddressOf Pnl_FavorisStar_MouseHover
            RemoveHandler Pnl_Favoris(i).img.MouseHover, AddressOf Pnl_Favoris_MouseHover
            RemoveHandler Pnl_Favoris(i).lbl.MouseHover, AddressOf Pnl_Favoris_MouseHover

            RemoveHandler Pnl_Favoris(i).Pnl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
            RemoveHandler Pnl_Favoris(i).Star.MouseLeave, AddressOf Pnl_FavorisStar_MouseLeave
            RemoveHandler Pnl_Favoris(i).img.MouseLeave, AddressOf Pnl_Favoris_MouseLeave
            RemoveHandler Pnl_Favoris(i).lbl.MouseLeave, AddressOf Pnl_Favoris_MouseLeave

            RemoveHandler Pnl_Favoris(i).Pnl.Click, AddressOf Pnl_Favoris_Click
            RemoveHandler Pnl_Favoris(i).img.Click, AddressOf Pnl_Favoris_Click
            RemoveHandler Pnl_Favoris(i).lbl.Click, AddressOf Pnl_Favoris_Click

            RemoveHandler Pnl_Favoris(i).Star.Click, AddressOf Pnl_FavorisStar_Click
            i += 1
        Next

        ' Disposing the removed panel also disposes its label, flag and star, which are its child
        ' controls.
        Pnl_Favoris(ID).Pnl.Dispose()
        Pnl_Favoris.RemoveAt(ID)

        ' Clearing and re-adding in order gives each row after ID an index one lower and moves it
        ' up 50 pixels.
        pnlfavoris.Controls.Clear()
        i = 0
        For Each item In Pnl_Favoris
            AddSvrLst_Favoris_Existant(i)
            i += 1
        Next

        SaveFavoris()
    End Sub

    ''' <summary>
    ''' True when any row came from the given source list index; the scan visits every row even
    ''' after a match.
    ''' </summary>
    Public Function PresentFavorisByID(ID As Integer, FromList As String) As Boolean
        Dim bool As Boolean = False
        For Each item In Pnl_Favoris
            With item
                If .OriginID = ID And .FromList = FromList Then
                    bool = True
                End If
            End With
        Next
        Return bool
    End Function
    ''' <summary>
    ''' Same test as PresentFavorisByID, matching on label text instead of the origin index.
    ''' </summary>
    Public Function PresentFavorisByTexte(Texte As String, FromList As String) As Boolean
        Dim bool As Boolean = False
        For Each item In Pnl_Favoris
            With item
                If .lbl.Text = Texte And .FromList = FromList Then
                    bool = True
                End If
            End With
        Next
        Return bool
    End Function

    ''' <summary>
    ''' Persists AllList.Favoris, not the row controls, as JSON under the current user's config
    ''' registry key, replacing the previous value.
    ''' </summary>
    Public Sub SaveFavoris()

        Dim str As String = JsonConvert.SerializeObject(AllList.Favoris)
        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "Favoris", str)

    End Sub

End Class
