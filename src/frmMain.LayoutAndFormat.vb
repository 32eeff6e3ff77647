' Lays out and formats the main window: it places the track, picture and toolbar controls by pixel
' arithmetic, mostly with 7-pixel gaps, and applies images, tags, grid formats and reference-data
' state to the menus and toolbars. Layout is driven by events. Resize restores the stored splitter
' distances and then calls SizeAndPositionControls. sptMain_MouseDown raises blnsptMainMoving so
' that SplitterMoved lays out again only after a drag starts. Resize layout is skipped while
' blnInitialLoad is True. The menu routines share the rsReference and rsMenu recordsets, narrow
' them with string filters, and reset each filter to adFilterNone once done so later readers see
' every row. Every routine catches its exceptions and passes them to modMain.ErrorProcess instead
' of letting them propagate.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Win32
Imports JBToolstrip


Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Form Formatting Routines"
	''' <summary>
	''' Stacks the name box, the composers box and the Track Data frame in the top panel of
	''' sptTrack. The Track Notes frame goes below Track Data, and Song Lyrics sits to the right of
	''' both. Each inner grid or rich text box is inset 7 pixels at the sides and 15 at the top,
	''' which leaves room for the frame caption.
	''' </summary>
	Private Sub PositionTrackFrameContents()
		'******************************************************************************************************************************
		'Procedure:		PositionTrackFrameContents
		'Description:	Positions the Track Data controls
		'******************************************************************************************************************************

		Try
			txtTrackName.Height = 25
			' The composers box is indented 7 from the name box and 7 below it, and its width
			' leaves a 7-pixel margin on each side of the panel.
			txtTrackComposers.Left = txtTrackName.Left + 7
			txtTrackComposers.Top = txtTrackName.Top + txtTrackName.Height + 7
			txtTrackComposers.Height = 21
			txtTrackComposers.Width = sptTrack.Panel1.ClientSize.Width - 14

			fraTrackData.Width = 234
			fraTrackData.Left = txtTrackComposers.Left
			fraTrackData.Top = txtTrackComposers.Top + txtTrackComposers.Height + 7

			' The Track Data frame keeps a fixed height of 92 only when the panel has room for it
			' below the composers box. For example, with the name box at Top 7, the composers box
			' spans 39 to 60 and the frame starts at 67, so the threshold is 60+7+70+15+7 = 159. A
			' panel of height 300 gives 92, while a panel of 150 gives 150 - 67 - 7 = 76.
			If sptTrack.Panel1.Height > txtTrackComposers.Top + txtTrackComposers.Height + 7 + 70 + 15 + 7 Then
				fraTrackData.Height = 92
			Else
				fraTrackData.Height = sptTrack.Panel1.Height - (txtTrackComposers.Top + txtTrackComposers.Height + 7) - 7
			End If
			dgvTrackData.Width = fraTrackData.Width - 14

			' 22 is the 15-pixel top inset plus a 7-pixel bottom margin, so the grid ends 7 above
			' the frame's lower edge.
			dgvTrackData.Height = fraTrackData.Height - 22
			dgvTrackData.Left = 7
			dgvTrackData.Top = 15

			fraTrackNotes.Width = fraTrackData.Width
			fraTrackNotes.Left = fraTrackData.Left
			fraTrackNotes.Top = fraTrackData.Top + fraTrackData.Height + 7
			' The notes frame takes what is left below Track Data, less a 7 gap above and 7 below.
			' With a panel of 300 and the frame at 67 with height 92, the notes frame starts at
			' 166 with height 300 - 67 - 92 - 14 = 127.
			fraTrackNotes.Height = sptTrack.Panel1.Height - fraTrackData.Top - fraTrackData.Height - 14

			rtbTrackNotes.Width = fraTrackNotes.Width - 14
			rtbTrackNotes.Left = 7
			rtbTrackNotes.Top = 15
			rtbTrackNotes.Height = fraTrackNotes.Height - 15 - 7

			' The lyrics width is based on sptMain.Panel2, less the notes width and three 7-pixel
			' gaps. Its height runs from the top of Track Data to 7 above the panel bottom, so it
			' spans both frames on the left.
			fraSongLyrics.Width = sptMain.Panel2.Width - fraTrackNotes.Width - 21
			fraSongLyrics.Height = sptTrack.Panel1.Height - fraTrackData.Top - 7
			fraSongLyrics.Left = fraTrackNotes.Left + fraTrackNotes.Width + 7
			fraSongLyrics.Top = fraTrackData.Top

			rtbSongLyrics.Width = fraSongLyrics.Width - 14
			rtbSongLyrics.Left = 7
			rtbSongLyrics.Top = 15
			rtbSongLyrics.Height = fraSongLyrics.Height - 15 - 7

			' The splitter cannot be dragged so high that the track name box, plus a 7-pixel
			' margin, is hidden.
			sptTrack.Panel1MinSize = txtTrackName.Top + txtTrackName.Height + 7

			fraTrackData.Invalidate()
		Catch ex As Exception
			modMain.ErrorProcess(ex)
		End Try

	End Sub

	''' <summary>
	''' Gives the length, track and separator labels fixed widths, while the album details label
	''' sizes itself to its text. The length text is right-aligned in its 40 pixels, and the other
	''' labels are left-aligned.
	''' </summary>
	Private Sub PositionMediaPlayerControls()
		'******************************************************************************************************************************
		'Procedure:		PositionMediaPlayerControls
		'Description:	Auto size the Labels
		'******************************************************************************************************************************
		Try
			tbrMusicPlayerlblLength.Width = 40
			tbrMusicPlayerlblTrack.Width = 250
			tbrMusicPlayerlblSeperator.Width = 25

			tbrMusicPlayerlblAlbumDetails.AutoSize = True

			tbrMusicPlayerlblLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
			tbrMusicPlayerlblTrack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			tbrMusicPlayerlblSeperator.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
			tbrMusicPlayerlblAlbumDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Lays out again only when the move followed a MouseDown on sptMain and the form is past its
	''' initial load. Moves caused by setting SplitterDistance in code leave blnsptMainMoving False,
	''' so they do not trigger SizeAndPositionControls.
	''' </summary>
	Private Sub sptMain_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles sptMain.SplitterMoved
		'******************************************************************************************************************************
		'Procedure:		sptMain_SplitterMoved
		'Description:	If the SplitterMain control gets moved then size and position the controls.  This avoids doing this in the SplitMoving
		'				event which constantly fires as the user drags the splitter
		'******************************************************************************************************************************

		Try
			If blnsptMainMoving = True Then
				If blnInitialLoad = False Then
					SizeAndPositionControls()

				End If

			End If
			' Both thumbnail flags are cleared on every splitter move, whether or not layout ran.
			blnPnlArtistThumbanilResized = False
			blnPnlTrackThumbanilResized = False

			' Clearing the flag here means the next programmatic SplitterDistance change is not
			' treated as a user drag.
			blnsptMainMoving = False

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Marks a press on the split container so the following SplitterMoved knows the move came from
	''' the mouse. It also clears the thumbnail flags at the start of the drag.
	''' </summary>
	Private Sub sptMain_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sptMain.MouseDown
		'******************************************************************************************************************************
		'Procedure:		sptMain_MouseDown
		'Description:	Ascertains whether the SplitMain control is being resized
		'******************************************************************************************************************************

		Try
			blnsptMainMoving = True

			blnPnlArtistThumbanilResized = False
			blnPnlTrackThumbanilResized = False

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try


	End Sub

	''' <summary>
	''' Centres the logo in sptMain.Panel2 when there is no main picture. With a picture, the logo
	''' moves to the bottom and the picture is scaled and centred in the space above it. Divisions
	''' with "/" give Doubles that are rounded when stored in Integer positions. For example, a
	''' panel width of 500 and a logo width of 101 give 250 - 50.5 = 199.5, which is stored as 200.
	''' </summary>
	Private Sub PositionGenericPictures()
		'******************************************************************************************************************************
		'Procedure:		PositionGenericPictures
		'Description:	Positions the Logo and PictureBox controls
		'******************************************************************************************************************************

		Try
			pctLogo.SizeMode = PictureBoxSizeMode.AutoSize

			If pctMain.Image Is Nothing Then
				pctLogo.Left = sptMain.Panel2.Width / 2 - pctLogo.Width / 2
				pctLogo.Top = sptMain.Panel2.Height / 2 - pctLogo.Height / 2

				pctMain.Visible = False
			Else
				pctLogo.Left = sptMain.Panel2.Width / 2 - pctLogo.Width / 2
				pctLogo.Top = sptMain.Panel2.Top + (sptMain.Panel2.Height - pctLogo.Height - 7)

				' Height is checked before width, and only one dimension is shrunk, using Zoom so
				' the aspect ratio is kept. The 35 reserves room for the logo's 7-pixel bottom
				' margin and the gaps around the picture. A picture that already fits goes back to
				' AutoSize.
				If pctMain.Height > sptMain.Panel2.Height - 35 - pctLogo.Height Then
					pctMain.SizeMode = PictureBoxSizeMode.Zoom
					pctMain.Height = sptMain.Panel2.Height - 35 - pctLogo.Height
				Else
					If pctMain.Width > sptMain.Panel2.Width - 14 Then
						pctMain.SizeMode = PictureBoxSizeMode.Zoom
						pctMain.Width = sptMain.Panel2.Width - 14
					Else
						pctMain.SizeMode = PictureBoxSizeMode.AutoSize

					End If

				End If

				' The expression reduces to (pctLogo.Top - pctMain.Height) / 2, which centres the
				' picture vertically above the logo. For example, with the logo at 400 and a
				' picture height of 200, Top is 100, leaving 100 pixels above and below the
				' picture.
				pctMain.Top = pctLogo.Top - pctMain.Height - (pctLogo.Top - pctMain.Height) / 2
				pctMain.Left = sptMain.Panel2.Width / 2 - pctMain.Width / 2

				pctMain.Visible = True

			End If

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Puts the three splitters back to their stored distances before laying out, because resizing
	''' the form shifts them. The artist splitter uses its discography position while the
	''' discography treeview is shown. Nothing runs during the initial load.
	''' </summary>
	Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		'******************************************************************************************************************************
		'Procedure:		frmMain_Resize
		'Description:	Resizes the tab control, data controls and picture controls
		'******************************************************************************************************************************

		Try
			If blnInitialLoad = False Then
				If blnDiscographyTreeview Then
					sptArtist.SplitterDistance = intSptArtistDiscographyPosition
				Else
					sptArtist.SplitterDistance = intSptArtistPosition
				End If

				sptAlbum.SplitterDistance = intSptAlbumPosition
				sptTrack.SplitterDistance = intSptTrackPosition

				SizeAndPositionControls()

				blnPnlArtistThumbanilResized = False
				blnPnlTrackThumbanilResized = False

			End If

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Applies the stored splitter distances again once the user finishes dragging the form edge.
	''' Unlike Resize, this does not check blnInitialLoad.
	''' </summary>
	Private Sub frmMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
		'******************************************************************************************************************************
		'Procedure:		frmMain_ResizeEnd
		'Description:	Resets the splitter controls because the Resize event messes them up
		'******************************************************************************************************************************
		Try
			If blnDiscographyTreeview Then
				sptArtist.SplitterDistance = intSptArtistDiscographyPosition
			Else
				sptArtist.SplitterDistance = intSptArtistPosition
			End If

			sptAlbum.SplitterDistance = intSptAlbumPosition
			sptTrack.SplitterDistance = intSptTrackPosition

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Any size change of the picture panel repositions the logo and the main picture.
	''' </summary>
	Private Sub pnlPictures_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlPictures.Resize
		'******************************************************************************************************************************
		'Procedure:		pnlPictures_Resize
		'Description:	Resize and position the generic pictures and Logo on the drawing area
		'******************************************************************************************************************************

		Try
			PositionGenericPictures()

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	Private Sub tbrTreeview_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTreeview.SizeChanged
		'******************************************************************************************************************************
		'Procedure:		tbrTreeview_SizeChanged
		'Description:	Resizes the treeview toolbar filter and progress bar
		'******************************************************************************************************************************

		Try
			' The filter box takes whatever width the three buttons and a 7 margin leave. The
			' progress bar shares the row with the loading label and the alpha-status button.
			' Under Mono the strip lays the box out at its preferred width, which is 0 for an empty box without a
			' border, so the box is given the same width as its least first.
			tbrTreeviewtxtFilter.TextBox.MinimumSize = New Size(tbrTreeview.Width - tbrTreeviewbtnChangeFilterAlphaStatus.Width - tbrTreeviewbtnGo.Width - tbrTreeviewbtnShowAll.Width - 7, 0)
			tbrTreeviewtxtFilter.Width = tbrTreeviewtxtFilter.TextBox.MinimumSize.Width
			' The progress bar takes the width left after the loading label, the alpha-status
			' button and a 7 margin. For example, a toolbar of 400 with a label of 60 and a button
			' of 23 gives 310.
			tbrTreeviewProgressBar.Width = tbrTreeview.Width - tbrTreeviewLblLoading.Width - tbrTreeviewbtnChangeFilterAlphaStatus.Width - 7

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Formats the six grid-header context menus and the toolbar context menu, and fills the
	''' toolbar menu from reference data. It also tags the Data and Merge menu items and assigns
	''' icons by key from imgIcon.
	''' </summary>
	Private Sub FormatMenuAndToolbars()
		'******************************************************************************************************************************
		'Procedure:		FormatMenuAndToolbars
		'Description:	Formats context menus, sets menu tags and sets menu and toolbar icons from the icon list
		'******************************************************************************************************************************
		Try
			modFormatControls.FormatContextMenuStrip(cmsControlCell)
			modFormatControls.FormatContextMenuStrip(cmsDgvAlbumDetailsColumnHeader)
			modFormatControls.FormatContextMenuStrip(cmsDgvTrackDetailsColumnHeader)
			modFormatControls.FormatContextMenuStrip(cmsDgvAlbumsWithSameSongColumnHeader)
			modFormatControls.FormatContextMenuStrip(cmsdgvDiscographyStudioColumnHeader)
			modFormatControls.FormatContextMenuStrip(cmsDgvWishlistColumnHeader)

			modFormatControls.FormatContextMenuStrip(cmsToolbar)
			PopulateToolbarContextMenu()

			'Set the tag for the Data menu items
			mnuDataArtistRole.Tag = "Artist_Role"
			' The Data and Merge tags use the same underscore-joined values for shared entities.
			' Only Merge has Artist and Song, and only Data has Media_Type.
			mnuDataArtistType.Tag = "Artist_Type"
			mnuDataComposer.Tag = "Composer"
			mnuDataComposerRole.Tag = "Composer_Role"
			mnuDataCountry.Tag = "Country"
			mnuDataDiscographyGroup.Tag = "Discography_Group"
			mnuDataFormat.Tag = "Format"
			mnuDataGenre.Tag = "Genre"
			mnuDataMedia.Tag = "Media"
			mnuDataMediaType.Tag = "Media_Type"
			mnuDataMerchant.Tag = "Merchant"
			mnuDataPackaging.Tag = "Packaging"
			mnuDataRecordLabel.Tag = "Record_Label"

			'Set the tag for the menu items
			mnuToolsMergeDataArtist.Tag = "Artist"
			mnuToolsMergeDataArtistRole.Tag = "Artist_Role"
			mnuToolsMergeDataArtistType.Tag = "Artist_Type"
			mnuToolsMergeDataComposer.Tag = "Composer"
			mnuToolsMergeDataComposerRole.Tag = "Composer_Role"
			mnuToolsMergeDataCountry.Tag = "Country"
			mnuToolsMergeDataDiscographyGroup.Tag = "Discography_Group"
			mnuToolsMergeDataFormat.Tag = "Format"
			mnuToolsMergeDataGenre.Tag = "Genre"
			mnuToolsMergeDataMedia.Tag = "Media"
			mnuToolsMergeDataMerchant.Tag = "Merchant"
			mnuToolsMergeDataPackaging.Tag = "Packaging"
			mnuToolsMergeDataRecordLabel.Tag = "Record_Label"
			mnuToolsMergeDataSong.Tag = "Song"

			'Set image for toolbar buttons
			tbrMain.ImageList = imgIcon

			' The toolbar buttons and the matching menu items below look up the same imgIcon keys,
			' so a command shows the same icon in both places.
			tbrMainbtnExit.Image = imgIcon.Images("Exit")
			tbrMainbtnArtistAdd.Image = imgIcon.Images("ArtistAdd")
			tbrMainbtnArtistMaintain.Image = imgIcon.Images("ArtistMaintain")
			tbrMainbtnArtistSelect.Image = imgIcon.Images("ArtistSelect")
			tbrMainbtnAlbumAdd.Image = imgIcon.Images("AlbumAdd")
			tbrMainbtnAlbumMaintain.Image = imgIcon.Images("AlbumMaintain")
			tbrMainbtnAlbumSelect.Image = imgIcon.Images("AlbumSelect")
			tbrMainbtnTrackMaintain.Image = imgIcon.Images("TrackMaintain")
			tbrMainbtnSongAdd.Image = imgIcon.Images("SongAdd")
			tbrMainbtnSongMaintain.Image = imgIcon.Images("SongMaintain")
			tbrMainbtnSongSelect.Image = imgIcon.Images("SongSelect")
			tbrMainbtnAlbumDelete.Image = imgIcon.Images("AlbumDelete")
			tbrMainbtnLyricsMaintain.Image = imgIcon.Images("LyricsMaintain")
			tbrMainbtnSongDelete.Image = imgIcon.Images("SongDelete")

			'Add Images to menu items
			mnuFileNewCatalogue.Image = imgIcon.Images("NewFile")
			mnuFileOpenCatalogue.Image = imgIcon.Images("OpenFile")
			mnuFileExit.Image = imgIcon.Images("Exit")

			mnuArtistAddArtist.Image = imgIcon.Images("ArtistAdd")
			mnuArtistMaintainArtist.Image = imgIcon.Images("ArtistMaintain")
			mnuArtistSelectArtist.Image = imgIcon.Images("ArtistSelect")
			mnuArtistViewArtistPictures.Image = imgIcon.Images("ArtistViewPicture")
			mnuAlbumAddAlbum.Image = imgIcon.Images("AlbumAdd")
			mnuAlbumMaintainAlbum.Image = imgIcon.Images("AlbumMaintain")
			mnuAlbumSelectAlbum.Image = imgIcon.Images("AlbumSelect")
			mnuAlbumViewAlbumArt.Image = imgIcon.Images("AlbumViewArt")

			mnuTrackMaintainTrack.Image = imgIcon.Images("TrackMaintain")

			mnuSongAddSong.Image = imgIcon.Images("SongAdd")
			mnuSongMaintainSong.Image = imgIcon.Images("SongMaintain")
			mnuSongSelectSong.Image = imgIcon.Images("SongSelect")
			mnuSongMaintainLyrics.Image = imgIcon.Images("LyricsMaintain")

			mnuAlbumDeleteAlbum.Image = imgIcon.Images("AlbumDelete")
			mnuSongDeleteSong.Image = imgIcon.Images("SongDelete")

			mnuFileImportMusic.Image = imgIcon.Images("MusicImport")
			mnuFileImportLyrics.Image = imgIcon.Images("LyricsImport")

			mnuToolsColourScheme.Image = imgIcon.Images("ColourSchemeMaintain")


		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try


	End Sub

	Private Sub FormatControls()
		'******************************************************************************************************************************
		'Procedure:		FormatControls
		'Description:	Formats Grid controls
		'******************************************************************************************************************************
		Try
			' FormatForm is applied to the whole form before the grid-specific formatting, so the
			' grid calls act on already formatted controls. FormatMusicPlayer then runs last.
			modFormatControls.FormatForm(Me)
			modDataGrid.GenericFormatDatagrid(dgvAlbumDetails, dgvAlbumDetails.Name, cmsDgvAlbumDetailsColumnHeader, False, True, True, True, True, True, True)
			' With VirtualMode on, the grid raises CellValueNeeded for cell values instead of
			' holding them itself. The same applies to dgvAlbumsWithSameSong.
			dgvAlbumDetails.VirtualMode = True

			modDataGrid.GenericFormatDatagrid(dgvAlbumsWithSameSong, dgvAlbumsWithSameSong.Name, cmsDgvAlbumsWithSameSongColumnHeader, False, True, True, True, True, True, True)
			dgvAlbumsWithSameSong.VirtualMode = True
			' The multi-track grid gets no header context menu and has most of the options
			' switched off.
			modDataGrid.GenericFormatDatagrid(dgvMultiTrack, dgvMultiTrack.Name, Nothing, False, False, False, False, False, True, True)
			modDataGrid.GenericFormatDatagrid(dgvWishlist, dgvWishlist.Name, cmsDgvWishlistColumnHeader, False, True, True, True, True, True, True)

			FormatMusicPlayer()

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try


	End Sub

	''' <summary>
	''' Sets the player button icons and rebuilds the volume drop-down with levels 1 to 10. It then
	''' applies the stored volume and mute setting to MusicPlayer.
	''' </summary>
	Private Sub FormatMusicPlayer()
		'******************************************************************************************************************************
		'Procedure:		FormatMusicPlayer
		'Description:	Format the musicplayer
		'******************************************************************************************************************************
		Dim intCount As Integer
		Dim mnuVolume As System.Windows.Forms.ToolStripMenuItem

		Try
			intCount = 0

			'Set the format for the toolbar
			tbrMusicPlayerbtnPlayPause.Image = imgIcon.Images("MusicPlay")
			tbrMusicPlayerbtnStop.Image = imgIcon.Images("MusicStop")
			tbrMusicPlayerbtnNext.Image = imgIcon.Images("MusicNext")
			tbrMusicPlayerbtnPrevious.Image = imgIcon.Images("MusicPrevious")
			tbrMusicPlayerbtnViewVisualisation.Image = imgIcon.Images("MusicViewVisualisation")

			' Clearing first means a repeated call does not duplicate the ten volume items.
			tbrMusicPlayerbtnVolume.DropDownItems.Clear()

			For intCount = 1 To 10
				mnuVolume = New ToolStripMenuItem
				' Name, Text and Tag all receive the level number, converted from the Integer loop
				' counter.
				mnuVolume.Name = intCount
				mnuVolume.Text = intCount
				mnuVolume.Tag = intCount

				' Only the item that matches the stored level is checked, and it sets the player
				' volume to ten times the level, so level 7 gives 70. A stored level outside 1 to
				' 10 checks no item and leaves the player volume as it was.
				If clsReferenceData.MusicPlayerVolume = intCount Then
					mnuVolume.Checked = True
					MusicPlayer.settings.volume = intCount * 10

				End If
				tbrMusicPlayerbtnVolume.DropDownItems.Add(mnuVolume)

			Next
			' The volume button icon is chosen to match the mute state pushed to the player.
			If clsReferenceData.MusicPlayerVolumeMuted Then
				tbrMusicPlayerbtnVolume.Image = imgIcon.Images("MusicVolumeMuted")
				MusicPlayer.settings.mute = True
			Else
				tbrMusicPlayerbtnVolume.Image = imgIcon.Images("MusicVolume")
				MusicPlayer.settings.mute = False
			End If

		Catch ex As Exception
			modMain.ErrorProcess(ex)
		End Try

	End Sub

	''' <summary>
	''' Builds the toolbar context menu from menu data, then sets each menu item's Checked state
	''' from the rsReference row with Type View, Code Toolbar and a SubCode equal to the item name.
	''' The items are handled late-bound through Object, so Name and Checked are resolved at run
	''' time.
	''' </summary>
	Private Sub PopulateToolbarContextMenu()
		'******************************************************************************************************************************
		'Procedure:		PopulateToolbarContextMenu
		'Description:	Populate the toolbar Context menu
		'******************************************************************************************************************************
		Dim escObject As Object = Nothing
		Dim strObjectName As String

		Try
			escObject = New Object

			modPopulateControls.PopulateContextMenu(Me.Name, "Toolbar", "Toolbar", "", cmsToolbar)

			For Each escObject In cmsToolbar.Items
				strObjectName = escObject.GetType.Name

				If strObjectName = "ToolStripMenuItem" Then
					'Update Checked value based on Reference data
					rsReference.Filter = "Type = 'View' and Code = 'Toolbar' and SubCode = '" & escObject.Name & "'"

					' Items with no matching reference row keep whatever Checked state
					' PopulateContextMenu gave them.
					If rsReference.RecordCount > 0 Then
						escObject.Checked = rsReference.Fields("Details").Value

					End If

				ElseIf strObjectName = "ToolStripSeparator" Then
					'Do nothing
				Else
					' Items that are neither menu items nor separators are only written to the
					' debug output.
					Debug.Print(escObject.GetType.Name)

				End If

			Next

			' Removes the filter so other code reading rsReference sees all rows again.
			rsReference.Filter = FilterGroupEnum.adFilterNone

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Builds the treeview menu, then the media type filter menu. After that it initialises the
	''' View menu and shows the toolbars, in that order.
	''' </summary>
	Private Sub InitialMenuAndToolbarControl()
		'******************************************************************************************************************************
		'Procedure:		InitialMenuAndToolbarControl
		'Description:	First control populates the objects
		'******************************************************************************************************************************
		Try
			PopulateTreeviewMenu()
			PopulateViewMediaTypeFilterMenu()
			InitalViewMenuControl()
			DisplayToolbars()

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

	''' <summary>
	''' Rebuilds the Treeview menu. At the top is a checked header for the default treeview named in
	''' rsReference. A separator follows, then the top-level rsMenu items ordered by Sequence. A
	''' second pass adds each top-level item's children, leaving out the default treeview's own row
	''' so it is not listed twice.
	''' </summary>
	Private Sub PopulateTreeviewMenu()
		'******************************************************************************************************************************
		'Procedure:		PopulateTreeviewMenu
		'Description:	Populates the treeview menu
		'******************************************************************************************************************************
		Dim escObject As Object = Nothing
		Dim mnuHeader As System.Windows.Forms.ToolStripMenuItem
		Dim mnuSeperator As System.Windows.Forms.ToolStripSeparator
		Dim strObjectName As String
		Dim strDefaultTreeviewName As String
		Dim mnuParent As System.Windows.Forms.ToolStripMenuItem
		Dim mnuChild As System.Windows.Forms.ToolStripMenuItem

		Try
			escObject = New Object

			'Get the Default Treeview name
			strDefaultTreeviewName = ""

			' Clearing first lets the menu be rebuilt without duplicate items.
			mnuTreeview.DropDownItems.Clear()

			rsReference.Filter = "Type = 'Treeview' and Code =  'DefaultTreeview'"
			' Reads Details from the current row of the filtered recordset, which is the first row
			' matching DefaultTreeview.
			strDefaultTreeviewName = rsReference.Fields("Details").Value
			rsReference.Filter = FilterGroupEnum.adFilterNone 'Remove the filter

			'Get the treeview header menu item
			rsMenu.Filter = "FormName = '" & Me.Name & "' and Text = '" & strDefaultTreeviewName & "'"

			mnuHeader = New ToolStripMenuItem
			mnuHeader.Text = rsMenu.Fields("FormattedText").Value
			mnuHeader.Name = rsMenu.Fields("Name").Value
			mnuHeader.Tag = rsMenu.Fields("Tag").Value
			mnuHeader.Checked = True
			' The header row also sets the form's current treeview contents and filter attribute,
			' so this call decides which treeview is active.
			selectedTreeviewContents = New clsDisplayContents(rsMenu.Fields("Detail").Value)
			strTreeviewFilterAttribute = rsMenu.Fields("Tag").Value
			AddHandler mnuHeader.Click, AddressOf mnuTreeview_Click
			mnuTreeview.DropDownItems.Add(mnuHeader)

			'Add Seperator
			mnuSeperator = New ToolStripSeparator
			mnuSeperator.Name = "mnuTreeviewSeperator1"
			mnuTreeview.DropDownItems.Add(mnuSeperator)

			' Top-level items are those whose ParentMenuName is the Treeview menu itself. They get
			' an icon when their Image field has text, and they get no Click handler; only the
			' header and the child items do.
			rsMenu.Filter = "FormName = '" & Me.Name & "' and ParentMenuName = '" & mnuTreeview.Name & "'"
			rsMenu.Sort = "Sequence"

			While rsMenu.EOF = False
				mnuParent = New System.Windows.Forms.ToolStripMenuItem
				mnuParent.Text = rsMenu.Fields("FormattedText").Value
				mnuParent.Name = rsMenu.Fields("Name").Value

				If Len(rsMenu.Fields("Image").Value) > 0 Then
					mnuParent.Image = imgIcon.Images.Item(rsMenu.Fields("Image").Value)
				Else
					mnuParent.Image = Nothing
				End If

				mnuTreeview.DropDownItems.Add(mnuParent)

				rsMenu.MoveNext()

			End While

			' The loop also visits the header item, so it receives any rows whose ParentMenuName
			' equals the header's name.
			For Each escObject In mnuTreeview.DropDownItems
				strObjectName = escObject.GetType.Name

				If strObjectName = "ToolStripMenuItem" Then
					rsMenu.Filter = "FormName = " & "'" & Me.Name & "'" & " and ParentMenuName = '" & escObject.Name & "'" & " and Text <> '" & strDefaultTreeviewName & "'"
					rsMenu.Sort = "Sequence"

					While rsMenu.EOF = False
						mnuChild = New System.Windows.Forms.ToolStripMenuItem
						mnuChild.Text = rsMenu.Fields("FormattedText").Value
						mnuChild.Name = rsMenu.Fields("Name").Value
						mnuChild.Tag = rsMenu.Fields("Tag").Value
						AddHandler mnuChild.Click, AddressOf mnuTreeview_Click

						' DropDownItems is reached late-bound through the Object variable, which
						' holds a ToolStripMenuItem at this point.
						escObject.DropDownItems.Add(mnuChild)

						rsMenu.MoveNext()

					End While

				ElseIf strObjectName = "ToolStripSeparator" Then
					'Do nothing
				End If

			Next

			' Removes the last child filter so rsMenu is unfiltered for later readers.
			rsMenu.Filter = FilterGroupEnum.adFilterNone

		Catch ex As Exception
			modMain.ErrorProcess(ex)

		End Try

	End Sub

#End Region

End Class
