' Builds small fixed lookup tables for the ChangeAppset1 form, each a new DataTable with a text
' Topic column and an Int32 ID column, one row per option. The shape suits a list control that
' shows Topic and stores ID. The builder functions share no state and can be called in any order,
' since each makes a fresh table on every call. The WithEvents fields join the rest of this
' partial form class.
Namespace ChangeAppset
Partial Public Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class handle these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents CbsmsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LastSelectedLanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SelectedLanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SelectedLanguageButton As System.Windows.Forms.Button

    ''' <summary>
    ''' There is no As clause, so under Visual Basic rules the return type is Object. Callers
    ''' receive the DataTable typed as Object and must cast it for typed member access. IDs 0 to 5
    ''' follow row order here.
    ''' </summary>
    Private Function BuildPictureTypeTable()
        Dim dt As New DataTable
        ' Topic is added without a type, so it defaults to String.
        dt.Columns.Add("Topic")
        ' ID is Int32 so that lookups compare numbers rather than text. For example, a stored
        ' setting of 2 matches the row whose ID is 2.
        dt.Columns.Add("ID", Type.GetType("System.Int32"))

        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item("Topic") = "Square" : dr.Item("ID") = 0
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "WideLandscape" : dr.Item("ID") = 1
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "WidePortrate" : dr.Item("ID") = 2
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "POS" : dr.Item("ID") = 3
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "NUT" : dr.Item("ID") = 4
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr.Item("Topic") = "Holy Shrine" : dr.Item("ID") = 5
        dt.Rows.Add(dr)

        Return dt
    End Function
    ''' <summary>
    ''' Four rows are added here, with IDs 0 to 3 matching their row positions.
    ''' </summary>
    Private Function BuildVisibilityTable()
        Dim dt As New DataTable
        dt.Columns.Add("Topic")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))

        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item("Topic") = "Disable" : dr.Item("ID") = 0
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Away Only " : dr.Item("ID") = 1
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Saloon Only" : dr.Item("ID") = 2
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "All" : dr.Item("ID") = 3
        dt.Rows.Add(dr)

        dr = dt.NewRow


        Return dt
    End Function
    ''' <summary>
    ''' Ten rows are added, with IDs 0 to 9 in row order. Topic holds currency labels exactly as
    ''' written.
    ''' </summary>
    Private Function BuildCurrencyTable()
        Dim dt As New DataTable
        dt.Columns.Add("Topic")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))

        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item("Topic") = "ریال" : dr.Item("ID") = 0
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "تومان" : dr.Item("ID") = 1
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "هزارریال" : dr.Item("ID") = 2
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "هزارتومان" : dr.Item("ID") = 3
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "$" : dr.Item("ID") = 4
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "€" : dr.Item("ID") = 5
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "دینار" : dr.Item("ID") = 6
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "لیر سوریه" : dr.Item("ID") = 7
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "ل.س" : dr.Item("ID") = 8
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "ریال" : dr.Item("ID") = 9
        dt.Rows.Add(dr)

        Return dt
    End Function
    ''' <summary>
    ''' Five language codes are added, with IDs 0 to 4 matching their row positions.
    ''' </summary>
    Private Function BuildLanguageTable()
        Dim dt As New DataTable
        dt.Columns.Add("Topic")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))

        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item("Topic") = "Fa" : dr.Item("ID") = 0
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "En" : dr.Item("ID") = 1
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Ar" : dr.Item("ID") = 2
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Tu" : dr.Item("ID") = 3
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Kr" : dr.Item("ID") = 4
        dt.Rows.Add(dr)


        Return dt
    End Function
    ''' <summary>
    ''' Unlike the other tables, these IDs are not contiguous: they run 0, 3, 4, 5. A row's position
    ''' is therefore not its ID; for example, the second row (index 1) carries ID 3. Select rows by
    ''' their ID value, not by their index.
    ''' </summary>
    Private Function BuildCategoryTable()
        Dim dt As New DataTable
        dt.Columns.Add("Topic")
        dt.Columns.Add("ID", Type.GetType("System.Int32"))

        Dim dr As DataRow
        dr = dt.NewRow
        dr.Item("Topic") = "SuType" : dr.Item("ID") = 0
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "PaType" : dr.Item("ID") = 3
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Refahi" : dr.Item("ID") = 4
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("Topic") = "Haram" : dr.Item("ID") = 5
        dt.Rows.Add(dr)


        Return dt
    End Function
End Class
End Namespace
