Namespace Warehouse_Demo
''' <summary>
''' SQL for DBManager. The templates are filled by String.Format with values DBManager has already
''' made quote safe; each value stands inside quotes here.
''' </summary>
Public NotInheritable Class SQLQueries
    Public NotInheritable Class TagAssociation
        Public Const FIELD_TAG_UID As String = "UID"
        Public Const FIELD_DESCRIPTION As String = "Description"
        Public Const FIELD_CARD_DESCRIPTION As String = "CardDescription"
        Public Const FIELD_IMAGE As String = "Image"
        Public Const FIELD_IMAGE_SELECTED As String = "ImageSelected"

        ''' <summary>{0} UID, {1} description.</summary>
        Public Const Insert As String = "INSERT INTO TagAssociation (UID, Description) VALUES ('{0}', '{1}')"
        ''' <summary>{0} UID, {1} new description.</summary>
        Public Const Update As String = "UPDATE TagAssociation SET Description = '{1}' WHERE UID = '{0}'"
        Public Const Delete As String = "DELETE FROM TagAssociation WHERE UID = '{0}'"
        Public Const SelectByUID As String = "SELECT UID, Description, CardDescription, Image, ImageSelected FROM TagAssociation WHERE UID = '{0}'"
        Public Const SelectAll As String = "SELECT UID, Description, CardDescription, Image, ImageSelected FROM TagAssociation ORDER BY UID"
    End Class
End Class
End Namespace
