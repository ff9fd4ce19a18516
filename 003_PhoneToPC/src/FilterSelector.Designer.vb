<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FilterSelector))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lv_Artists = New System.Windows.Forms.ListView()
        Me.col_filterArtists = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lv_albums = New System.Windows.Forms.ListView()
        Me.col_filterAlbums = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lv_Genres = New System.Windows.Forms.ListView()
        Me.col_filterGenres = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.sc_Genres = New System.Windows.Forms.SplitContainer()
        Me.btn_GenresExpand = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.sc_Artist = New System.Windows.Forms.SplitContainer()
        Me.btn_ArtistsExpand = New System.Windows.Forms.Button()
        Me.sc_Albums = New System.Windows.Forms.SplitContainer()
        Me.btn_AlbumsExpand = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.sc_Genres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sc_Genres.Panel1.SuspendLayout()
        Me.sc_Genres.Panel2.SuspendLayout()
        Me.sc_Genres.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.sc_Artist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sc_Artist.Panel1.SuspendLayout()
        Me.sc_Artist.Panel2.SuspendLayout()
        Me.sc_Artist.SuspendLayout()
        CType(Me.sc_Albums, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sc_Albums.Panel1.SuspendLayout()
        Me.sc_Albums.Panel2.SuspendLayout()
        Me.sc_Albums.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.Label3.Name = "Label3"
        '
        'lv_Artists
        '
        Me.lv_Artists.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_filterArtists})
        resources.ApplyResources(Me.lv_Artists, "lv_Artists")
        Me.lv_Artists.FullRowSelect = True
        Me.lv_Artists.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv_Artists.Name = "lv_Artists"
        Me.lv_Artists.UseCompatibleStateImageBehavior = False
        Me.lv_Artists.View = System.Windows.Forms.View.Details
        '
        'col_filterArtists
        '
        resources.ApplyResources(Me.col_filterArtists, "col_filterArtists")
        '
        'lv_albums
        '
        Me.lv_albums.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_filterAlbums})
        resources.ApplyResources(Me.lv_albums, "lv_albums")
        Me.lv_albums.FullRowSelect = True
        Me.lv_albums.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv_albums.Name = "lv_albums"
        Me.lv_albums.UseCompatibleStateImageBehavior = False
        Me.lv_albums.View = System.Windows.Forms.View.Details
        '
        'col_filterAlbums
        '
        resources.ApplyResources(Me.col_filterAlbums, "col_filterAlbums")
        '
        'lv_Genres
        '
        Me.lv_Genres.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_filterGenres})
        resources.ApplyResources(Me.lv_Genres, "lv_Genres")
        Me.lv_Genres.FullRowSelect = True
        Me.lv_Genres.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv_Genres.Name = "lv_Genres"
        Me.lv_Genres.UseCompatibleStateImageBehavior = False
        Me.lv_Genres.View = System.Windows.Forms.View.Details
        '
        'col_filterGenres
        '
        resources.ApplyResources(Me.col_filterGenres, "col_filterGenres")
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.sc_Genres)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        '
        'sc_Genres
        '
        resources.ApplyResources(Me.sc_Genres, "sc_Genres")
        Me.sc_Genres.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sc_Genres.Name = "sc_Genres"
        '
        'sc_Genres.Panel1
        '
        Me.sc_Genres.Panel1.Controls.Add(Me.btn_GenresExpand)
        Me.sc_Genres.Panel1.Controls.Add(Me.Label1)
        '
        'sc_Genres.Panel2
        '
        Me.sc_Genres.Panel2.Controls.Add(Me.lv_Genres)
        '
        'btn_GenresExpand
        '
        resources.ApplyResources(Me.btn_GenresExpand, "btn_GenresExpand")
        Me.btn_GenresExpand.FlatAppearance.BorderSize = 0
        Me.btn_GenresExpand.Name = "btn_GenresExpand"
        Me.btn_GenresExpand.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.sc_Artist)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.sc_Albums)
        '
        'sc_Artist
        '
        resources.ApplyResources(Me.sc_Artist, "sc_Artist")
        Me.sc_Artist.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sc_Artist.Name = "sc_Artist"
        '
        'sc_Artist.Panel1
        '
        Me.sc_Artist.Panel1.Controls.Add(Me.btn_ArtistsExpand)
        Me.sc_Artist.Panel1.Controls.Add(Me.Label2)
        '
        'sc_Artist.Panel2
        '
        Me.sc_Artist.Panel2.Controls.Add(Me.lv_Artists)
        '
        'btn_ArtistsExpand
        '
        resources.ApplyResources(Me.btn_ArtistsExpand, "btn_ArtistsExpand")
        Me.btn_ArtistsExpand.FlatAppearance.BorderSize = 0
        Me.btn_ArtistsExpand.Name = "btn_ArtistsExpand"
        Me.btn_ArtistsExpand.UseVisualStyleBackColor = True
        '
        'sc_Albums
        '
        resources.ApplyResources(Me.sc_Albums, "sc_Albums")
        Me.sc_Albums.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.sc_Albums.Name = "sc_Albums"
        '
        'sc_Albums.Panel1
        '
        Me.sc_Albums.Panel1.Controls.Add(Me.btn_AlbumsExpand)
        Me.sc_Albums.Panel1.Controls.Add(Me.Label3)
        '
        'sc_Albums.Panel2
        '
        Me.sc_Albums.Panel2.Controls.Add(Me.lv_albums)
        '
        'btn_AlbumsExpand
        '
        resources.ApplyResources(Me.btn_AlbumsExpand, "btn_AlbumsExpand")
        Me.btn_AlbumsExpand.FlatAppearance.BorderSize = 0
        Me.btn_AlbumsExpand.Name = "btn_AlbumsExpand"
        Me.btn_AlbumsExpand.UseVisualStyleBackColor = True
        '
        'FilterSelector
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FilterSelector"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.sc_Genres.Panel1.ResumeLayout(False)
        Me.sc_Genres.Panel2.ResumeLayout(False)
        CType(Me.sc_Genres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sc_Genres.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.sc_Artist.Panel1.ResumeLayout(False)
        Me.sc_Artist.Panel2.ResumeLayout(False)
        CType(Me.sc_Artist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sc_Artist.ResumeLayout(False)
        Me.sc_Albums.Panel1.ResumeLayout(False)
        Me.sc_Albums.Panel2.ResumeLayout(False)
        CType(Me.sc_Albums, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sc_Albums.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lv_Artists As System.Windows.Forms.ListView
    Friend WithEvents col_filterArtists As System.Windows.Forms.ColumnHeader
    Friend WithEvents lv_albums As System.Windows.Forms.ListView
    Friend WithEvents col_filterAlbums As System.Windows.Forms.ColumnHeader
    Friend WithEvents lv_Genres As System.Windows.Forms.ListView
    Friend WithEvents col_filterGenres As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_Genres As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_Artist As System.Windows.Forms.SplitContainer
    Friend WithEvents sc_Albums As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_AlbumsExpand As System.Windows.Forms.Button
    Friend WithEvents btn_GenresExpand As System.Windows.Forms.Button
    Friend WithEvents btn_ArtistsExpand As System.Windows.Forms.Button
End Class
