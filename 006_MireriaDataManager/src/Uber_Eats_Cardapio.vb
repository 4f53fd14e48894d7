''' <summary>
''' Plain property bags with no logic, nested to mirror a menu document: the root holds arrays of
''' menus, categories and items plus display options. Menus point to categories through
''' category_ids, and categories point to items through Entity ids. These links are plain strings
''' rather than object references, so any lookup must match id text. Menu titles and item
''' descriptions hold only an en translation string.
''' </summary>
Public Class UberEatsCardapio
    Public Property menus As Menu()
    Public Property categories As Category()
    Public Property items As Item()
    Public Property display_options As DisplayOptions
End Class

Public Class Menu
    Public Property id As String
    Public Property title As Title
    Public Property service_availability As ServiceAvailability()
    Public Property category_ids As String()
End Class

Public Class Title
    Public Property translations As Translations
End Class

Public Class Translations
    Public Property en As String
End Class

Public Class ServiceAvailability
    Public Property day_of_week As String
    ''' <summary>
    ''' Each day entry carries its own list of periods, and start and end times are kept as strings,
    ''' so no time parsing or ordering check happens here.
    ''' </summary>
    Public Property time_periods As TimePeriod()
End Class

Public Class TimePeriod
    Public Property start_time As String
    Public Property end_time As String
End Class

Public Class Category
    Public Property id As String
    Public Property title As String
    Public Property entities As Entity()
End Class

Public Class Entity
    Public Property id As String
End Class

Public Class Item
    Public Property id As String
    Public Property title As String
    Public Property description As Description
    Public Property image_url As String
    Public Property price_info As PriceInfo
    Public Property tax_info As TaxInfo
    Public Property dish_info As DishInfo
    Public Property tax_label_info As TaxLabelInfo
    Public Property suspension_info As SuspensionInfo
    Public Property nutritional_info As NutritionalInfo
    Public Property external_data As String
End Class

Public Class Description
    Public Property translations As Translations
End Class

Public Class PriceInfo
    ''' <summary>
    ''' Whole number only, so no fractional amount fits in this field.
    ''' </summary>
    Public Property price As Integer
End Class

Public Class TaxInfo
    Public Property tax_rate As Double
    Public Property vat_rate_percentage As Double
End Class

Public Class DishInfo
    Public Property classifications As Classifications
End Class

Public Class Classifications
    ''' <summary>
    ''' Nullable, so an absent value stays Nothing and can be told apart from zero.
    ''' </summary>
    Public Property alcoholic_items As Integer?
End Class

Public Class TaxLabelInfo
    Public Property default_value As DefaultValue
End Class

Public Class DefaultValue
    Public Property labels As String()
    Public Property source As String
End Class

Public Class SuspensionInfo
    Public Property suspension As Suspension
End Class

Public Class Suspension
    Public Property suspend_until As Long
End Class

Public Class NutritionalInfo
End Class

Public Class DisplayOptions
    Public Property disable_item_instructions As Boolean
End Class
