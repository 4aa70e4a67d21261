''' <summary>
''' Builds one application-wide context menu, set up once by the shared constructor, with items that
''' set Karel's facing direction and items that set a count of zumbadores. The shared constructor
''' runs once, before any shared member is first used, so callers always receive fully configured
''' items. Each item is a public shared field, so any code can reach the same instances, but no
''' Click handlers are attached in this class. Because the menu is shared, every control that shows
''' it sees the same items and the same state.
''' </summary>
Public Class PopUpMenuCuadro

    ''' <summary>
    ''' This one instance is the menu that gets displayed. The item fields below only become visible
    ''' once they are added to its Items collection at the end of the constructor.
    ''' </summary>
    Public Shared menuPopUp As New System.Windows.Forms.ContextMenuStrip
    Public Shared mniNorte As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mniSur As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mniEste As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mniOeste As New System.Windows.Forms.ToolStripMenuItem
    Public Shared ToolStripSeparator1 As New System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' mni0 through mni9 each stand for a fixed count that is given only by their Text. The Name is
    ''' just a label, and no numeric value is stored on the item.
    ''' </summary>
    Public Shared mni0 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni1 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni2 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni3 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni4 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni5 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni6 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni7 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni8 As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mni9 As New System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' mniN is the only count item whose Text ends in an ellipsis, which is the usual menu
    ''' convention for an item that asks for more input.
    ''' </summary>
    Public Shared mniN As New System.Windows.Forms.ToolStripMenuItem
    Public Shared mniINF As New System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' The field initializers have already created every object before this runs, so this code only
    ''' sets names, sizes and captions.
    ''' </summary>
    Shared Sub New()
        '
        'mniNorte
        '
        mniNorte.Name = "mniNorte"
        mniNorte.Size = New System.Drawing.Size(163, 22)
        ' The ampersand marks the access key, so "r" is underlined and selects this item while the
        ' menu is open. The direction items use r, s, e and o, and the count items use digits, N
        ' and I, so the keys do not collide.
        mniNorte.Text = "Poner a Karel orientado al no&rte"
        '
        'mniSur
        '
        mniSur.Name = "mniSur"
        mniSur.Size = New System.Drawing.Size(163, 22)
        mniSur.Text = "Poner a Karel orientado al &sur"
        '
        'mniEste
        '
        mniEste.Name = "mniEste"
        mniEste.Size = New System.Drawing.Size(163, 22)
        mniEste.Text = "Poner a Karel orientado al &este"
        '
        'mniOeste
        '
        mniOeste.Name = "mniOeste"
        mniOeste.Size = New System.Drawing.Size(163, 22)
        mniOeste.Text = "Poner a Karel orientado al &oeste"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'mni0
        '
        mni0.Name = "mni0"
        mni0.Size = New System.Drawing.Size(174, 22)
        mni0.Text = "&0 zumbadores"
        '
        'mni1
        '
        mni1.Name = "mni1"
        mni1.Size = New System.Drawing.Size(174, 22)
        mni1.Text = "&1 zumbador"
        '
        'mni2
        '
        mni2.Name = "mni2"
        mni2.Size = New System.Drawing.Size(174, 22)
        mni2.Text = "&2 zumbadores"
        '
        'mni3
        '
        mni3.Name = "mni3"
        mni3.Size = New System.Drawing.Size(174, 22)
        mni3.Text = "&3 zumbadores"
        '
        'mni4
        '
        mni4.Name = "mni4"
        mni4.Size = New System.Drawing.Size(174, 22)
        mni4.Text = "&4 zumbadores"
        '
        'mni5
        '
        mni5.Name = "mni5"
        mni5.Size = New System.Drawing.Size(174, 22)
        mni5.Text = "&5 zumbadores"
        '
        'mni6
        '
        mni6.Name = "mni6"
        mni6.Size = New System.Drawing.Size(174, 22)
        mni6.Text = "&6 zumbadores"
        '
        'mni7
        '
        mni7.Name = "mni7"
        mni7.Size = New System.Drawing.Size(174, 22)
        mni7.Text = "&7 zumbadores"
        '
        'mni8
        '
        mni8.Name = "mni8"
        mni8.Size = New System.Drawing.Size(174, 22)
        mni8.Text = "&8 zumbadores"
        '
        'mni9
        '
        mni9.Name = "mni9"
        mni9.Size = New System.Drawing.Size(174, 22)
        mni9.Text = "&9 zumbadores"
        '
        'mniN
        '
        mniN.Name = "mniN"
        mniN.Size = New System.Drawing.Size(174, 22)
        mniN.Text = "&N zumbadores..."
        '
        'mniINF
        '
        mniINF.Name = "mniINF"
        mniINF.Size = New System.Drawing.Size(174, 22)
        mniINF.Text = "&Infinitos zumbadores"
        '
        'menuPopUp
        '
        menuPopUp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mniNorte, mniEste, mniSur, mniOeste, ToolStripSeparator1, mni0, mni1, mni2, mni3, mni4, mni5, mni6, mni7, mni8, mni9, mniN, mniINF})
        menuPopUp.Name = "menuPopUp"
        menuPopUp.Size = New System.Drawing.Size(175, 296)
    End Sub

End Class
