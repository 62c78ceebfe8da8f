' Adds a custom designer editor for the GridColumnStyles collection of a DataGridTableStyle. When
' a column is added through that editor, the designer offers a fixed set of column style types.
' The nested editor supplies the list of types. The shadowing GridColumnStyles property attaches
' the editor and hands back the base collection unchanged. Columns generated automatically from a
' data source still come from the base class.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design

Public Class RENRILIODataGridTableStyle
    Inherits Windows.Forms.DataGridTableStyle

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Known to the designer only through the Editor attribute on GridColumnStyles.
    ''' </summary>
    Private Class RENRILIOGridColumnStylesCollectionEditor
        Inherits CollectionEditor

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()

            ' The array order is the order the editor lists the types, and the first entry is the
            ' type its Add button creates by default.
            Dim tps() As Type = {GetType(RENRILIONoEditTextBoxColumn), _
                                 GetType(RENRILIOEditTextBoxColumn), _
                                 GetType(RENRILIOMaskEditTextBoxColumn), _
                                 GetType(RENRILIOComboBoxColumn), _
                                 GetType(RENRILIODataGridTimePicker), _
                                 GetType(System.Windows.Forms.DataGridTextBoxColumn), _
                                 GetType(RENRILIOBooleanColumn), _
                                 GetType(RENRILIOImageColumn), _
                                 GetType(DataGridBoolColumn)}

            Return tps

        End Function
    End Class

    ' Crea un RENRILIOGridColumnStylesCollectionEditor per la collezione GridColumnStyles,
    ' in modo da consentire l'aggiunta di colonne RENRILIO alla griglia.
    <Editor(GetType(RENRILIOGridColumnStylesCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Overloads ReadOnly Property GridColumnStyles() As Windows.Forms.GridColumnStylesCollection
        Get
            ' Columns added through the editor land in the same base collection that the grid
            ' reads.
            Return MyBase.GridColumnStyles()
        End Get
    End Property

    ''' <summary>
    ''' Columns created automatically are left to the base class, so they are never RENRILIO types.
    ''' </summary>
    Protected Overloads Overrides Function CreateGridColumn(ByVal prop As _
        PropertyDescriptor, ByVal isDefault As Boolean) _
        As Windows.Forms.DataGridColumnStyle

        Return MyBase.CreateGridColumn(prop, isDefault)

    End Function
End Class
