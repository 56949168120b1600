Option Strict Off
Option Explicit On
Imports Microsoft.WindowsMobile
Imports Microsoft.WindowsMobile.PocketOutlook
Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTA: il codice che segue è richiesto da Progettazione Windows Form.
    'Può essere modificato mediante Progettazione Windows Form.  
    'Non apportare modifiche mediante l'editor del codice.

#End Region

End Class
