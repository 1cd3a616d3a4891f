''' <summary>
''' Members take no explicit values, so they are numbered from 0 in declaration order: MANDELBROT2 =
''' 0 through ANTIBUDDHABROT = 47. Inserting, removing or moving a member renumbers every member
''' after it. Byte limits the list to 256 members. From PHOENIXM (6) to NOVAJSCI (41), each kind is
''' followed directly by its imaginary variant, so the base kind is even and the imaginary one odd,
''' e.g. NEWTON = 14, NEWTONI = 15. Before that, MANDELBROT2 and JULIA2 have no imaginary partner.
''' </summary>
Friend Enum FractalKind As Byte
    ''' <summary>
    ''' Mandelbrot con f(z)=Z² + C
    ''' </summary>
    MANDELBROT2
    ''' <summary>
    ''' Mandelbrot con f(z)=Z^n + C
    ''' </summary>
    MANDELBROT
    ''' <summary>
    ''' Mandelbrot imaginario con f(z)=Z^n + i*c
    ''' </summary>
    MANDELBROTI
    ''' <summary>
    ''' Julia con f(z)=Z² + C
    ''' </summary>
    JULIA2
    ''' <summary>
    ''' Julia con f(z)=Z^n + C
    ''' </summary>
    JULIA
    ''' <summary>
    ''' Julia imaginario con f(z)=Z^n + i*c
    ''' </summary>
    JULIAI
    ''' <summary>
    ''' Phoenix martin
    ''' </summary>
    PHOENIXM
    ''' <summary>
    ''' Phoenix martin imaginario
    ''' </summary>
    PHOENIXMI
    ''' <summary>
    ''' Phoenix julia
    ''' </summary>
    PHOENIXJ
    ''' <summary>
    ''' Phoenix julia imaginario
    ''' </summary>
    PHOENIXJI
    ''' <summary>
    ''' Burning Ship martin
    ''' </summary>
    BURNINGSHIPM
    ''' <summary>
    ''' Burning Ship martin imaginario
    ''' </summary>
    BURNINGSHIPMI
    ''' <summary>
    ''' Burning Ship julia
    ''' </summary>
    BURNINGSHIPJ
    ''' <summary>
    ''' Burning Ship julia imaginario
    ''' </summary>
    BURNINGSHIPJI
    ''' <summary>
    ''' Metodo de newton
    ''' </summary>
    NEWTON
    ''' <summary>
    ''' Metodo de Newton imaginario
    ''' </summary>
    NEWTONI
    ''' <summary>
    ''' Metodo de halley
    ''' </summary>
    HALLEY
    ''' <summary>
    ''' Metodo de halley imaginario
    ''' </summary>
    HALLEYI
    ''' <summary>
    ''' Metodo de la secante
    ''' </summary>
    SECANTE
    ''' <summary>
    ''' Metodo de la secante imaginario
    ''' </summary>
    SECANTEI
    ''' <summary>
    ''' Metodo de householder
    ''' </summary>
    HOUSEHOLDER
    ''' <summary>
    ''' Metodo de householder imaginario
    ''' </summary>
    HOUSEHOLDERI
    ''' <summary>
    ''' Metodo de schroder
    ''' </summary>
    SCHRODER
    ''' <summary>
    ''' Metodo de schroder imaginario
    ''' </summary>
    SCHRODERI
    ''' <summary>
    ''' Metodo de steffensen
    ''' </summary>
    STEFFENSEN
    ''' <summary>
    ''' Metodo de steffensen imaginario
    ''' </summary>
    STEFFENSENI
    ''' <summary>
    ''' Nova Mandelbrot con Newton
    ''' </summary>
    NOVAMN
    ''' <summary>
    ''' Nova Mandelbrot imaginario con Newton
    ''' </summary>
    NOVAMNI
    ''' <summary>
    ''' Nova Julia con Newton
    ''' </summary>
    NOVAJN
    ''' <summary>
    ''' Nova Julia imaginario con Newton
    ''' </summary>
    NOVAJNI
    ''' <summary>
    ''' Nova Mandelbrot con Halley
    ''' </summary>
    NOVAMH
    ''' <summary>
    ''' Nova Mandelbrot imaginario con Halley
    ''' </summary>
    NOVAMHI
    ''' <summary>
    ''' Nova Julia con Halley
    ''' </summary>
    NOVAJH
    ''' <summary>
    ''' Nova Julia imaginario con Halley
    ''' </summary>
    NOVAJHI
    ''' <summary>
    ''' Nova Mandelbrottm con Householder
    ''' </summary>
    NOVAMHO
    ''' <summary>
    ''' Nova Mandelbrot imaginario con Householder
    ''' </summary>
    NOVAMHOI
    ''' <summary>
    ''' Nova Julia tm con Householder
    ''' </summary>
    NOVAJHO
    ''' <summary>
    ''' Nova Julia imaginario con Householder
    ''' </summary>
    NOVAJHOI
    ''' <summary>
    ''' Nova Mandelbrot con Schroder
    ''' </summary>
    NOVAMSC
    ''' <summary>
    ''' Nova Mandelbrot imaginario con Schroder
    ''' </summary>
    NOVAMSCI
    ''' <summary>
    ''' Nova Julia con Schroder
    ''' </summary>
    NOVAJSC
    ''' <summary>
    ''' Nova Julia imaginario con Schroder
    ''' </summary>
    NOVAJSCI
    ''' <summary>
    ''' Bifurcation kinds, 42 to 45. Neither these nor the two density kinds have an imaginary
    ''' variant or a summary.
    ''' </summary>
    BIFMANDELBROT
    BIFLOGISTICA
    BIFLYAPUNOVL
    BIFLYAPUNOVM
    ''' <summary>
    ''' Density renderings: BUDDHABROT = 46, ANTIBUDDHABROT = 47.
    ''' </summary>
    BUDDHABROT
    ANTIBUDDHABROT
End Enum
