' Stand-in for GrapeCity ElTabelleSheet's SheetData: the design-time layout of a grid.
' The forms' designers read it from their .resx (resources.GetObject("Xxx.Data")), where it is kept as plain
' text; the TypeConverter below turns that text into a SheetData, and Sheet.Data applies it to the grid.
'
' Text format: one setting a line, <name>=<value>. Blank lines and lines starting with ' are ignored.
' Indexes are 0-based, as in the Sheet API. An index may be a range a-b (both ends included).
'
'   Sheet          MaxColumns=n   MaxRows=n
'                  ColumnHeaderRows=n (header rows above the cells, default 1)
'                  RowHeaderColumns=n (header columns left of the cells, default 1)
'                  ColumnHeaderVisible=True|False   RowHeaderVisible=True|False
'                  ColumnHeaderHeight=n   RowHeaderWidth=n   Lock=True|False (every cell)
'   Column(c).     Width=n  Hidden=True|False  Lock=True|False  Editor=<editor>  BackColor=<color>
'                  ForeColor=<color>  AlignHorizontal=Near|Center|Far|Right
'                  Caption=text (header row 0)   Caption(r)=text (header row r)
'   Row(r).        Height=n  Hidden=True|False  Lock=True|False  Editor=<editor>  BackColor=<color>
'                  Caption=text (header column 0)   Caption(c)=text (header column c)
'   Cell(c,r).     Editor=<editor>  Text=text  Value=value  Lock=True|False  BackColor=<color>  ForeColor=<color>
'
'   <editor>       Text | Label | Number | Date | CheckBox | Image | BarCode | Mask | ProgressBar | LinkLabel | Chart
'                  Button(caption) | ComboBox(item|item|...) | SuperiorCombo(item|item|...) | RadioGroup(item|item|...)
'   <color>        a name Color.FromName knows (White, LightYellow, ...) or #RRGGBB
'
' A column's, row's or cell's Editor is one instance shared by the cells it covers, as the designer's was.
' Settings apply in the order written; a later line wins.
'
' Example:
'   MaxColumns=3
'   MaxRows=20
'   Column(0).Width=120
'   Column(0).Caption=氏名
'   Column(1-2).Editor=CheckBox
'   Cell(2,0).Editor=RadioGroup(する|しない)
Namespace GrapeCity.Win.ElTabelleSheet

End Namespace
