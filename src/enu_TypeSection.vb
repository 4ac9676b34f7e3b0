''' <summary>
''' La classe ajoute des codes de formes de sections à la liste existante des sections, 
''' cela permet de tester si le code existe ou non
''' </summary>
Public Enum enu_TypeSection
    ''' <summary>
    ''' The values are explicit and contiguous from 0, with steel shapes before composite ones.
    ''' </summary>
    Acier_I = 0
    Acier_CHS = 1
    Acier_SHS = 2
    Acier_RHS = 3
    Mixte_Total_I = 4
    Mixte_Partiel_I = 5
    Mixte_Circular_I = 6
    Mixte_CHS_I = 7
End Enum
