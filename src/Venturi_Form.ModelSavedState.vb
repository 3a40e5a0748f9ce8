Partial Friend Class Venturi_Form

    ''' <summary>
    ''' Saved state of the model, with the numbers of ModelSaveFlagEnum, kept while the form is
    ''' open so closing it can restore the state.
    ''' </summary>
    Friend Enum modelSavedStateTypes
        modelIsSaved = 0
        modelNotSavedDoNotEraseOutput = 1
        modelNotSavedEraseOutputRequired = 2
    End Enum

End Class
