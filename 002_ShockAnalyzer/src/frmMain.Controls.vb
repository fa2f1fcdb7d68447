Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers bind to these fields with Handles clauses; renaming a field or
    ''' dropping WithEvents breaks every handler that names it.
    ''' </summary>
    Public WithEvents mnGuardarComo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Public here reaches only as far as the assembly, because the enclosing class is Friend; any
    ''' code in the assembly can read or replace these controls directly.
    ''' </summary>
    Public WithEvents mnu0 As System.Windows.Forms.MenuItem
    Public WithEvents mnPreview As System.Windows.Forms.MenuItem
    Public WithEvents mnImprimir As System.Windows.Forms.MenuItem
    Public WithEvents mnu1 As System.Windows.Forms.MenuItem
    Public WithEvents mnSalir As System.Windows.Forms.MenuItem
    Public WithEvents mnEnsayo As System.Windows.Forms.MenuItem
    Public WithEvents mnRun As System.Windows.Forms.MenuItem
    Public WithEvents mnQuitar As System.Windows.Forms.MenuItem
    Public WithEvents mnBorrar As System.Windows.Forms.MenuItem
    Public WithEvents mnOpciones As System.Windows.Forms.MenuItem
    Public WithEvents mnConfiguracion As System.Windows.Forms.MenuItem
    Public WithEvents mnAyuda As System.Windows.Forms.MenuItem
    Public WithEvents mnAcerca As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' These are the classic MenuItem and MainMenu types, not MenuStrip items, so they cannot be
    ''' moved onto a MenuStrip.
    ''' </summary>
    Public WithEvents MainMenu As System.Windows.Forms.MainMenu

    ''' <summary>
    ''' These fields only hold references and stay Nothing until assigned, so touching one earlier
    ''' throws NullReferenceException.
    ''' </summary>
    Public WithEvents cmdMenu_9 As System.Windows.Forms.Button
    Public WithEvents cmdLoadCell As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents on this PictureBox lets a Paint or Click handler bind through a Handles clause.
    ''' </summary>
    Public WithEvents curva As System.Windows.Forms.PictureBox
End Class
