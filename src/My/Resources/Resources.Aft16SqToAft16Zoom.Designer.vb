Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqnewMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqnewMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOlive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOlive", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOliveedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOliveedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOliveeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOliveeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOliveMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOliveMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOliveX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOliveX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOliveXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOliveXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrangeedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrangeedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrangeeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrangeeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrangeMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrangeMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrangeX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrangeX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqOrangeXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqOrangeXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPink() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPink", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPinkedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPinkedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPinkeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPinkeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPinkMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPinkMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPinkX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPinkX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqPinkXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqPinkXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurple() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurple", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurpleedit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurpleedit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurpleeditMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurpleeditMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurpleMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurpleMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurpleX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurpleX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqpurpleXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqpurpleXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRed() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRed", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRededit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRededit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRededitMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRededitMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRedMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRedMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRedX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRedX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqRedXMS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqRedXMS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_squareRow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_squareRow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_sqwhite() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_sqwhite", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_stack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_stack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_tab_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_tab_add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_tabaction() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_tabaction", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Auto_Format() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Auto_Format", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Clear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Clear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Delete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Delete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Delete_Cell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Delete_Cell", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Delete_Column() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Delete_Column", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Delete_Row() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Delete_Row", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Draw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Draw", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_table_edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_table_edit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Cell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Cell", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Column() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Column", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Column_To_Left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Column_To_Left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Column_To_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Column_To_Right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Row() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Row", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Row_Above() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Row_Above", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Insert_Row_Below() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Insert_Row_Below", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Merge_Cells() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Merge_Cells", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_New", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Of_Contents() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Of_Contents", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Options() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Options", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Remove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Select_All() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Select_All", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Select_Cell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Select_Cell", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Select_Column() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Select_Column", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Select_Row() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Select_Row", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Split_Cells() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Split_Cells", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Table_Wizard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Table_Wizard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_target() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_target", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Text_Box() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Text_Box", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_text_columns() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_text_columns", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_text_list_bullets() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_text_list_bullets", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Tick_Green_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Tick_Green_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_time() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_time", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_time_slider() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_time_slider", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Tools() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Tools", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Tree_View_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Tree_View_New", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Undo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Undo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_upload() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_upload", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_View_Fit_To_Window() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_View_Fit_To_Window", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_ViewScenario() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_ViewScenario", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_blueCircle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_blueCircle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_blueTriangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_blueTriangle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_redTriangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_redTriangle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_YellowCircle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_YellowCircle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_yellowOctagon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_yellowOctagon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_warning_yellowTriangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_warning_yellowTriangle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_wave() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_wave", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_wave_config() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_wave_config", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Details() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Details", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Generic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Generic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Generic_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Generic_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Generic_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Generic_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_New", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Options() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Options", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Preview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Preview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Previous", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Properties() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Properties", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Remove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Split() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Split", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Switch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Switch", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Tick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Tick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Tile_Horizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Tile_Horizontal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Tile_Vertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Tile_Vertical", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_Tile4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_Tile4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Window_TileGray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Window_TileGray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aft16_Zoom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("aft16_Zoom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
