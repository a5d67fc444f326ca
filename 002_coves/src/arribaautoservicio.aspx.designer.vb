Option Strict On
Option Explicit On


Partial Public Class arribaautoservicio

    '''<summary>
    '''Control LPosiciones.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents LPosiciones As System.Web.UI.WebControls.Label

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

End Class
