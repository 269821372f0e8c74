''' <summary>
''' The section picker of DoriG.SelectSec: FormSelectChap's list, label, PP and OkF, for sections.
''' </summary>
Friend Class FormSelectSec
    Inherits FormSelectChap
End Class
