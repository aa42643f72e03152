' Declares public module-level fields for five groups of controls, each group marked by the name
' prefix before its first "0". None is initialized here, so every field stays Nothing until
' something assigns it. Because a Module's members are shared, all code in the project sees the
' same instances.
Option Strict On
Option Explicit On
Module CodeAlg


#Region "Переменные уровня модуля"
    ''' <summary>
    ''' WithEvents lets procedures in this module handle the field's events through Handles clauses.
    ''' Assigning a new object moves those handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Public WithEvents Dog0Рисунок20 As runPb
    Public WithEvents Dog0Секундомер10 As runTm
    ''' <summary>
    ''' A field without WithEvents can't be named in a Handles clause, so any handler for it must be
    ''' attached with AddHandler.
    ''' </summary>
    Public Dog0Рисунок30 As runPb
    Public Dog0Надпись20 As runLb
    Public Dog0Панель_50 As runP
    Public Dog0Надпись30 As runLb
    Public Dog0Надпись40 As runLb
    Public Dog0Панель_60 As runP
    Public WithEvents Dog0Кнопка110 As runB
    Public WithEvents Dog0Кнопка120 As runB
    Public WithEvents Dog0Список10 As runC
    Public WithEvents Dog0Текст20 As runT
    Public WithEvents Dog0Надпись50 As runLb
    Public WithEvents Dog0Надпись60 As runLb
    Public Dog0Память10 As runM
    ''' <summary>
    ''' From here, each group opens with a runF field declared WithEvents whose name repeats its
    ''' prefix, such as Про_програму0Про_програму0.
    ''' </summary>
    Public WithEvents Про_програму0Про_програму0 As runF
    Public Про_програму0Надпись10 As runLb
    Public Про_програму0Надпись20 As runLb
    Public Про_програму0Надпись30 As runLb
    Public Про_програму0Рисунок20 As runPb
    Public Про_програму0Надпись40 As runLb
    Public Про_програму0Панель_10 As runP
    Public Про_програму0Надпись50 As runLb
    Public Про_програму0Надпись60 As runLb
    Public Про_програму0Надпись70 As runLb
    Public Про_програму0Надпись80 As runLb
    Public Про_програму0Надпись90 As runLb
    Public Про_програму0Надпись100 As runLb
    Public Про_програму0Надпись110 As runLb
    Public Про_програму0Надпись120 As runLb
    Public Про_програму0Надпись130 As runLb
    Public Про_програму0Надпись140 As runLb
    Public WithEvents Ми_вконтакте0Ми_вконтакте0 As runF
    Public WithEvents Ми_вконтакте0Кнопка10 As runB
    Public Ми_вконтакте0Надпись10 As runLb
    Public WithEvents Ми_вконтакте0Кнопка20 As runB
    Public WithEvents Ми_вконтакте0Кнопка30 As runB
    Public Ми_вконтакте0Рисунок10 As runPb
    Public Ми_вконтакте0Надпись20 As runLb
    Public Ми_вконтакте0Рисунок20 As runPb
    Public Ми_вконтакте0Панель_10 As runP
    Public Ми_вконтакте0Панель_20 As runP
    Public Ми_вконтакте0Рисунок30 As runPb
    Public Ми_вконтакте0Рисунок40 As runPb
    Public WithEvents Фото0Фото0 As runF
    Public Фото0Рисунок10 As runPb
    Public WithEvents Фото0Кнопка10 As runB
    Public Фото0Окно_сохранения10 As runSD
    Public WithEvents Меню0Меню0 As runF
    Public Меню0Окно_цвета10 As runCD
    Public WithEvents Меню0Кнопка10 As runB
    Public Меню0Панель_10 As runP
    Public Меню0Панель_20 As runP
    Public Меню0Надпись10 As runLb
    Public Меню0Надпись20 As runLb
    Public Меню0Рисунок10 As runPb
    Public Меню0Рисунок20 As runPb
    ''' <summary>
    ''' All six Меню0Точка fields are WithEvents, though they are declared out of numeric order,
    ''' with Точка20 first and Точка10 last.
    ''' </summary>
    Public WithEvents Меню0Точка20 As runRB
    Public Меню0Рисунок30 As runPb
    Public Меню0Рисунок40 As runPb
    Public Меню0Рисунок50 As runPb
    Public Меню0Рисунок60 As runPb
    Public WithEvents Меню0Точка30 As runRB
    Public WithEvents Меню0Точка40 As runRB
    Public WithEvents Меню0Точка50 As runRB
    Public WithEvents Меню0Точка60 As runRB
    Public Меню0Надпись30 As runLb
    Public WithEvents Меню0Точка10 As runRB
    Public Меню0Память10 As runM
#End Region


End Module
