' Writes four sections of an annual-accounts report into an XML stream. Each section becomes one
' "Clave" element with a "Codigo" child holding a fixed code and a "Valor" child holding the
' content. Three routines produce Spanish narrative text: one is fully fixed, one inserts the
' financial year number, and one builds a company description from two data rows. The fourth
' routine writes a single number. The routines share nothing except the XmlTextWriter the caller
' passes in, and each opens and closes its own element, so they can be called in any order
' relative to one another.
Imports System
Imports System.Data
Imports System.Xml
Imports System.Xml.XPath
Partial Module modCuentasAnuales

    ''' <summary>
    ''' Takes nothing but the writer, so every call emits the same policies text for any company or
    ''' year; changing the wording means editing the string below, and the writing steps stay as
    ''' they are.
    ''' </summary>
    Private Sub memoriaApartado3(ByVal documentoXml As XmlTextWriter)
        ' The whole text is one String expression joined with & across many physical lines; most
        ' joins use an explicit " _" continuation and a few rely on implicit continuation after a
        ' trailing &. Sections are numbered 1 to 14 and separated by a blank line (two vbNewLine),
        ' with a single vbNewLine between paragraphs. Some paragraphs end in vbTab before the
        ' newline. The useful-life table puts either a space or a vbTab between the element name
        ' and its years, so it is plain text, not aligned columns.
        Dim cadena As String = "Los criterios contables aplicados a las distintas partidas son los siguientes:" & vbNewLine & vbNewLine _
&"1.- Inmovilizado intangible" & vbNewLine & _
"Los elementos patrimoniales aquí contenidos son de carácter intangible y se valoran a su precio de adquisición, si se han comprado al exterior, o por su coste de producción, si han sido fabricados en el seno de la propia Empresa." & vbNewLine & _
"Las eventuales adquisiciones a título gratuito, se activan a su valor venal." & vbNewLine & _
"Se deducen las depreciaciones duraderas irreversibles debidas al uso del inmovilizado intangible, aplicando amortizaciones, con criterio sistemático, y según el ciclo de vida útil del producto, atendiendo a la depreciación que sufran por funcionamiento, uso u obsolescencia." & vbNewLine & _
"En la fecha de cada balance de situación, la Sociedad revisa los importes en libros de sus activos intangibles para determinar si existen indicios de que dichos activos hayan sufrido una pérdida por deterioro de valor. Si existe cualquier indicio, el importe recuperable del activo se calcula con el objeto de determinar el alcance de la pérdida por deterioro de valor (si la hubiera). En caso de que el activo no genere flujos de efectivo que sean independientes de otros activos, la Sociedad calcula el importe recuperable de la unidad generadora de efectivo a la que pertenece el activo." & vbNewLine & _
"El importe recuperable es el valor superior entre el valor razonable menos el coste de venta y el valor de uso. Al evaluar el valor de uso, los futuros flujos de efectivo estimados se descuentan a " & _
" su  valor  actual  utilizando  un  tipo  de  descuento  antes  de  impuestos  que  refleja  las valoraciones actuales del mercado con respecto al valor temporal del dinero y los riesgos específicos del activo para el que no se han ajustado los futuros flujos de efectivo estimados." & vbNewLine & _
"Si se estima que el importe recuperable de un activo (o una unidad generadora de efectivo) es inferior a su importe en libros, el importe en libros del activo (unidad generadora de efectivo) se reduce a su importe recuperable. Inmediatamente se reconoce una pérdida por deterioro de valor como gasto." & vbNewLine & _
"Cuando una pérdida por deterioro de valor revierte posteriormente, el importe en libros del activo (unidad generadora de efectivo) se incrementa a la estimación revisada de su importe recuperable, pero de tal modo que el importe en libros incrementado no supere el importe en libros que se habría determinado de no haberse reconocido ninguna pérdida por deterioro de valor para el activo (unidad generadora de efectivo) en ejercicios anteriores. Inmediatamente se reconoce una reversión de una pérdida por deterioro de valor como ingreso." & vbNewLine & _
"Las partidas que hayan perdido, de forma irreversible, todo su valor, se sanean completamente, haciéndolas desaparecer del activo." & vbNewLine & vbNewLine & _
"Aplicaciones Informáticas: Los costes de adquisición y desarrollo incurridos en relación con los sistemas informáticos básicos en la gestión de la Sociedad se registran con cargo al epígrafe Aplicaciones Informáticas del balance de situación." & vbNewLine & _
"Los costes de mantenimiento de los sistemas informáticos se registran con cargo a la cuenta" & vbNewLine & _
"de resultados del ejercicio en que se incurren." & vbNewLine & _
"Las aplicaciones informáticas pueden estar contenidas en un activo material o tener sustancia física, incorporando por tanto elementos tangibles e intangibles. Estos activos se reconocen como activo cuando forman parte integral del activo material vinculado siendo indispensables para su funcionamiento." & vbNewLine & _
"La amortización de las aplicaciones informáticas se realiza linealmente en un período de entre tres y cuatro años desde la entrada en explotación de cada aplicación. " & vbNewLine & vbNewLine & _
"2.- Inmovilizado material" & vbNewLine & _
"Los bienes comprendidos en el inmovilizado material se valorarán por el precio de adquisición o el coste de producción. " & vbNewLine & _
"Con posterioridad a su reconocimiento inicial, los elementos del inmovilizado material se valorarán por su precio de adquisición o coste de producción menos la amortización acumulada y, en su caso, se tendrá en cuenta el importe acumulado de las correcciones valorativas por deterioro del valor reconocidas (siguiendo las mismas pautas que para los inmovilizados intangibles)." & vbNewLine & _
"Capitalización de intereses y diferencias de cambio, amortización y dotación de provisiones, costos de ampliación, modernización y mejoras adquiridas o efectuadas por la sociedad, actualizaciones amparadas en una Ley de actualización de valores." & vbNewLine & _
"Se aplica el criterio de amortizar de forma lineal a todo lo largo de la vida útil del producto. Si se producen correcciones valorativas por deterioro de carácter reversible se realiza el correspondiente apunte a las cuentas de deterioro y se reconocerán como un gasto o un ingreso, respectivamente, en la cuenta de pérdidas y ganancias. " & vbNewLine & _
"Los intereses devengados hasta el momento de la puesta en marcha de inmovilizado material, de haberse producido, se incluyen en el coste de este, registrándose como gastos financieros los devengados con posterioridad." & vbNewLine & _
"Las posibles diferencias de cambio positivas en adquisiciones a crédito se contabilizan en la Cuenta 768 (Diferencias positivas de cambio)." & vbNewLine & _
"Las posibles diferencias de cambio negativas en adquisiciones a crédito, se registran directamente en la Cuenta 668 (Diferencias Negativas de Cambio)." & vbNewLine & _
"Los costes de ampliación, modernización y mejoras del inmovilizado se agregan al mismo. Los adquiridos al exterior se contabilizan por su precio de adquisición, por su valor venal." & vbNewLine & _
"Los costos del inmovilizado producidos en el seno de la propia empresa, por su coste de producción, compuesto por las materias primas valoradas a su precio de adquisición, los costes directos de las ampliaciones, modernización y mejoras, así como el % proporcional de los costes y gastos indirectos." & vbNewLine & _
"Las pérdidas de valor experimentadas por los elementos del inmovilizado material es corregida mediante las cuentas de Amortizaciones. Se dota anualmente en función de los años de vida útil según método lineal." & vbNewLine & _
"Si por alguna circunstancia, se observa una baja importante en el valor del bien a coste histórico y el valor de mercado en el momento de cierre del ejercicio se el correspondiente Deterioro." & vbNewLine & vbNewLine & _
vbNewLine & _
"ELEMENTO DE INMOVILIZADO MATERIAL" & vbTab & vbNewLine & _
"AÑOS DE VIDA ÚTIL" & vbNewLine & vbNewLine & _
"Construcciones 33" & vbNewLine & _
"Instalaciones técnicas 10" & vbNewLine & _
"Maquinaria  8" & vbNewLine & _
"Utillaje 5" & vbNewLine & _
"Otras instalaciones 10" & vbNewLine & _
"Mobiliario" & vbTab & "10" & vbNewLine & _
"Equipos proceso información" & vbTab & "4" & vbNewLine & _
"Elementos de transporte 6" & vbNewLine & _
"Otro inmovilizado material 10" & vbNewLine & vbNewLine & _
"3.- Terrenos y construcciones de inversión" & vbTab & vbNewLine & _
"No aplicable. " & vbNewLine & vbNewLine & _
"4.- Permutas" & vbNewLine & _
"No aplicable. " & vbNewLine & vbNewLine & _
"5.- Activos y pasivos financieros " & vbNewLine & _
"La sociedad tiene registrados en el capítulo de instrumentos financieros, aquellos contratos que dan lugar a un activo financiero en una empresa y, simultáneamente, a un pasivo financiero o a un instrumento de patrimonio en otra empresa. Se consideran, por lo tanto instrumentos financieros, los siguientes:" & vbNewLine & _
"Activos financieros no corrientes y otros activos financieros. Cuando son reconocidos inicialmente, se contabilizan por su valor razonable más, excepto en el caso de los activos financieros a valor razonable con cambios en resultados, los costes de transacción que son directamente imputables. " & vbTab & vbNewLine & _
"En el balance de situación, los activos financieros se clasifican entre corrientes y no corrientes en función de que su vencimiento sea menor/igual o superior/posterior a doce meses." & vbTab & vbNewLine & _
"Préstamos y cuentas a cobrar. Activos financieros no derivados cuyos cobros son fijos o determinables no negociados en un mercado activo. Tras su reconocimiento inicial, se valoran a su coste amortizado, usando para su determinación el método del tipo de interés efectivo. " & vbTab & vbNewLine & _
"Por coste amortizado, se entiende el coste de adquisición de un activo o pasivo financiero menos los reembolsos de principal y corregido (en más o en menos, según sea el caso) por la parte imputada sistemáticamente a resultados de la diferencia entre el coste inicial y el correspondiente valor de reembolso al vencimiento. En el caso de los activos financieros, el coste amortizado incluye, además las correcciones a su valor motivadas por el deterioro que hayan experimentado." & vbTab & vbNewLine & _
"El tipo de interés efectivo es el tipo de actualización que iguala exactamente el valor de un instrumento financiero a la totalidad de sus flujos de efectivo estimados por todos los conceptos a lo largo de su vida remanente." & vbTab & vbNewLine & _
"Los depósitos y fianzas se reconocen por el importe desembolsado para hacer frente a los compromisos contractuales." & vbTab & " " & vbNewLine & _
"Se reconocen en el resultado del período las dotaciones y retrocesiones de provisiones por deterioro del valor de los activos financieros por diferencia entre el valor en libros y el valor actual de los flujos de efectivo recuperables." & vbTab & vbNewLine & _
"Inversiones a mantener hasta su vencimiento. Activos financieros no derivados cuyos cobros son fijos o determinables y con vencimiento fijo en los que la sociedad tiene la intención y capacidad de conservar hasta su finalización. Tras su reconocimiento inicial, se valoran también a su coste amortizado." & vbTab & vbNewLine & _
"Activos financieros registrados a valor razonable con cambios en resultados. Incluye la cartera de negociación y aquellos activos financieros que se gestionan y evalúan según el criterio de valor razonable. Figuran en el balance de situación consolidado por su valor razonable y las fluctuaciones se registran en la cuenta de resultados consolidada." & vbTab & vbNewLine & _
"Activos financieros mantenidos para negociar. Activos financieros no derivados designados como disponibles para la venta o que no son clasificados específicamente dentro de las categorías anteriores. Fundamentalmente corresponden a participaciones a corto plazo en el capital de sociedades que no forman parte del perímetro de consolidación." & vbTab & vbNewLine & _
"Después de su reconocimiento inicial como tales, se contabilizan por su valor razonable, excepto que no coticen en un mercado activo y su valor razonable no pueda estimarse de forma fiable, que se miden por su costo o por un importe inferior si existe evidencia de su deterioro." & vbTab & vbNewLine & _
"Activos no corrientes y grupos enajenables de elementos mantenidos para la venta. Los activos no corrientes o grupos de activos se clasifican como mantenidos para la venta, cuando su valor libros se va a recuperar fundamentalmente a través de la venta y no mediante su uso continuado. Para que esto suceda, los activos o grupos de activos han de estar en sus condiciones actuales disponibles para la venta inmediata, y su venta debe ser altamente probable." & vbTab & vbNewLine & _
"Los grupos enajenables, representan componentes de la sociedad que han sido vendidos o se ha dispuesto de ellos por otra vía, o bien han sido clasificados como mantenidos para la venta. Estos componentes, comprenden conjuntos de operaciones y flujos de efectivo, que pueden ser distinguidos del resto de los activos, tanto desde un punto de vista operativo como a efectos de información financiera. Representan líneas de negocio o áreas geográficas que pueden considerarse separadas del resto. También forman parte, la adquisición de una entidad dependiente adquirida exclusivamente con la finalidad de revenderla." & vbTab & vbNewLine & _
"Patrimonio neto. Un instrumento de patrimonio representa una participación residual en el patrimonio neto del Grupo, una vez deducidos todos sus pasivos." & vbTab & " " & vbNewLine & _
"Los instrumentos de capital y otros de patrimonio emitidos por la Sociedad se registran por el importe recibido en el patrimonio neto, neto de costes directos de emisión." & vbNewLine & _
"Capital social. Las acciones ordinarias se clasifican como capital. No existe otro tipo de acciones." & vbTab & vbNewLine & _
"Los gastos directamente atribuibles a la emisión o adquisición de nuevas acciones se contabilizarán en el patrimonio neto como una deducción del importe del mismo." & vbTab & vbNewLine & _
"La sociedad adquiriese o vendiese sus propias acciones, el importe pagado o recibido de las acciones propias se reconoce directamente en el patrimonio. No se reconoce ninguna pérdida o ganancia en el resultado del ejercicio derivada de la compra, venta, emisión o amortización de los instrumentos de patrimonio propio." & vbTab & vbNewLine & _
"Acciones propias. Se presentan minorando el patrimonio neto, No se reconoce resultado alguno en la compra, venta, emisión o cancelación de las mismas." & vbTab & vbNewLine & _
"Pasivos financieros. Los pasivos financieros se clasifican conforme al contenido de los acuerdos contractuales pactados y teniendo en cuenta el fondo económico." & vbNewLine & _
"Los principales pasivos financieros mantenidos por la sociedad corresponden a pasivos a vencimiento que se valoran a su coste amortizado, la Sociedad no mantiene pasivos financieros mantenidos para negociar ni pasivos financieros a valor razonable fuera de los instrumentos de cobertura que se muestran según las normas especificas para dichos instrumentos. " & vbTab & vbNewLine & _
"Débitos y partidas a pagar. Los préstamos y descubiertos bancarios que devengan intereses se registran por el importe recibido, neto de costes directos de emisión. Los gastos financieros, incluidas las primas pagaderas en la liquidación o el reembolso y los costes directos de emisión, se contabilizan según el criterio del devengo en la cuenta de resultados utilizando el método del interés efectivo y se añaden al importe en libros del instrumento en la medida en que no se liquidan en el período en que se devengan." & vbTab & vbNewLine & _
"Los préstamos se clasifican como corrientes a no ser que el Grupo tenga el derecho incondicional para aplazar la cancelación del pasivo durante, al menos, los doce meses siguientes a la fecha del balance." & vbTab & vbNewLine & _
"Los acreedores comerciales no devengan explícitamente intereses y se registran a su valor nominal." & vbTab & vbNewLine & _
"" & vbNewLine & _
"Clasificación de deudas entre corriente y no corriente. En el balance de situación adjunto, las deudas se clasifican en función de sus vencimientos, es decir, como deudas corrientes aquéllas con vencimiento igual o anterior a doce meses y como deudas no corrientes las de vencimiento posterior a dicho período." & vbTab & vbNewLine & _
"En el caso de aquellos préstamos cuyo vencimiento sea a corto plazo, pero cuya refinanciación a largo plazo esté asegurada a discreción de la Sociedad, mediante pólizas de crédito disponibles a largo plazo, se clasifican como pasivos no corrientes." & vbNewLine & _
"b) Al cierre del ejercicio se evaluara el  deterioro en la categoría de activos financieros prestamos y partidas a cobrar, observando retrasos en los flujos de efectivo futuros estimados, motivados por la insolvencias de deudores, ya sean temporales por retraso superior a seis meses , como la definitiva, declarada judicialmente. La corrección valorativa por deterioro en caso de haberla, así como su reversión, se reconocerán como gasto e ingreso respectivamente en la cuenta de pérdidas y ganancias." & vbNewLine & vbNewLine &
"c) La empresa dará de baja un activo financiero cuando expiren o se hayan cedido los derechos contractuales sobre los flujos de efectivo del activo financiero, siendo necesario que se hayan transferido de manera sustancial los riesgos y beneficios inherentes a la propiedad, o no hubiese retenido el control del mismo. La diferencia entre la contraprestación recibida neta y el valor en libros del activo financiero, mas cualquier importe acumulado reconocido directamente en el patrimonio neto, determinará la ganancia o perdida producida que formara parte del resultado del ejercicio." & vbNewLine & _
"La empresa dará de baja un pasivo financiero cuando la obligación se haya extinguido. La diferencia entre el valor en libros del pasivo financiero y la contraprestación pagada incluidos los costes de transacción atribuibles, se reconocerá en la cuenta de pérdidas y ganancias del ejercicio en que tenga lugar." & vbNewLine & _
"d) No se han producido inversiones en empresas del grupo, multigrupo y asociadas en el presente ejercicio" & vbNewLine & _
"e) El criterio seguido para  la determinación de los ingresos o gastos procedentes de las distintas categorías de instrumentos financieros es el del coste amortizado. Los intereses devengados se contabilizaran en la cuenta de pérdidas y ganancias, aplicando el método del tipo de interés efectivo. Los dividendos se reconocen cuando se declare el derecho del socio a recibirlo." & vbNewLine & vbNewLine & _
"6 Valores de capital propio en poder de la empresa" & vbNewLine & _
"No existen instrumentos de patrimonio propio en poder de la empresa. " & vbNewLine & vbNewLine & _
"7.- Existencias" & vbNewLine & _
"No aplicable.                " & vbNewLine & vbNewLine & _
"8.- Transacción en moneda extranjera" & vbNewLine & _
"No aplicable." & vbNewLine & vbNewLine & _
"9.- Impuesto sobre beneficios" & vbNewLine & _
"El gasto por impuesto sobre beneficios representa la suma del gasto por impuesto sobre beneficios del ejercicio así como por el efecto de las variaciones de los activos y pasivos por impuestos anticipados, diferidos y créditos fiscales." & vbTab & vbNewLine & _
"El gasto por impuesto sobre beneficios del ejercicio se calcula mediante la suma del impuesto corriente que resulta de la aplicación del tipo de gravamen sobre la base imponible del ejercicio, después de aplicar las deducciones que fiscalmente son admisibles, más la variación de los activos y pasivos por impuestos anticipados y diferidos y créditos fiscales, tanto por bases imponibles negativas como por deducciones." & vbTab & vbNewLine & _
"Los activos y pasivos por impuestos diferidos incluyen las diferencias temporarias que se identifican como aquellos importes que se prevén pagaderos o recuperables por las diferencias entre los importes en libros de los activos y pasivos y su valor fiscal, así como las bases imponibles negativas pendientes de compensación y los créditos por deducciones fiscales no aplicadas fiscalmente. Dichos importes se registran aplicando a la diferencia temporaria o crédito que corresponda el tipo de gravamen al que se espera recuperarlos o liquidarlos." & vbTab & vbNewLine & _
"Se reconocen pasivos por impuestos diferidos para todas las diferencias temporarias imponibles excepto del reconocimiento inicial (salvo en una combinación de negocios) de otros activos y pasivos en una operación que no afecta ni al resultado fiscal ni al resultado contable. Por su parte, los activos por impuestos diferidos, identificados con diferencias temporarias sólo se reconocen en el caso de que se considere probable que la Sociedad va a tener en el futuro suficientes ganancias fiscales contra las que poder hacerlos efectivos. El resto de activos por impuestos diferidos (bases imponibles negativas y deducciones pendientes de compensar) solamente se reconocen en el caso de que se considere probable que la Sociedad vaya a tener en el futuro suficientes ganancias fiscales contra las que poder hacerlos efectivos." & vbTab & vbNewLine & _
"Con ocasión de cada cierre contable, se revisan los impuestos diferidos registrados (tanto activos como pasivos) con objeto de comprobar que se mantienen vigentes, efectuándose las oportunas correcciones a los mismos de acuerdo con los resultados de los análisis realizados. " & vbNewLine & vbNewLine & _
"10.- Ingresos y gastos" & vbNewLine & _
"En las Cuentas de Compras, se anota el importe propiamente devengado, con exclusión de descuentos comerciales en factura, incrementado en todos los costos y gastos de instalación, transportes e impuestos no recuperables a cargo de la empresa, etc." & vbNewLine & _
"En la Cuenta de Ventas o Ingresos, se registran por el importe neto, es decir deduciendo las bonificaciones y descuentos comerciales en factura." & vbNewLine & _
"En general, todos los Ingresos y Gastos, así como los intereses por ellos generados, se contabilizan en el momento de su devengo, es decir, cuando se produce la corriente real de bienes y servicios que los mismos representan, con independencia del momento en que se produzca la corriente monetaria o financiera derivada de ellos. Concretamente, los ingresos se calculan al valor razonable de la contraprestación a recibir y representan los importes a cobrar por los bienes entregados y los servicios prestados en el marco ordinario de la actividad, deducidos descuentos e impuestos." & vbNewLine & _
"Los ingresos por intereses se devengan siguiendo un criterio financiero temporal, en función del principal pendiente de pago y el tipo de interés efectivo aplicable." & vbNewLine & vbNewLine & _
"11.- Provisiones y contingencias" & vbNewLine & _
"Las responsabilidades probables o ciertas de cualquier naturaleza, con origen en litigios en curso, reclamaciones, avales, garantías, indemnizaciones y obligaciones pendientes de cuantía indeterminada, se provisionan contra los resultados del ejercicio, de acuerdo con una estimación razonable de su cuantía." & vbNewLine & _
"Los fondos necesarios para cubrir las obligaciones legales o contractuales referentes al personal de la empresa con motivo de su jubilación o atenciones de carácter social: viudedad, orfandad, etc. se contabilizan teniendo en cuenta las estimaciones realizadas de acuerdo con cálculos actuariales." & vbNewLine & vbNewLine & _
"12.- Subvenciones, donaciones y legados " & vbNewLine & _
"Las subvenciones, donaciones y legados no reintegrables recibidos de socios o propietarios, no constituyen ingresos, debiéndose registrar directamente en los fondos propios, independientemente del tipo de subvención, donación o legado de que se trate. " & vbNewLine & _
"Se valorarán por el valor razonable del importe concedido, y las de carácter no monetario o en especie se valorarán por el valor razonable del bien recibido, referenciados ambos valores al momento de su reconocimiento. " & vbNewLine & vbNewLine & _
"13.- Negocios conjuntos" & vbNewLine & _
"No aplicable." & vbNewLine & _
vbNewLine & _
"14.- Transacciones entre partes vinculadas. " & vbNewLine & _
"Las transacciones realizadas entre partes que se definen como vinculadas en función de la norma  nº 15 de elaboración de las cuentas anuales, se contabilizan en el momento inicial por su valor razonable y " & _
" en su caso, si el precio acordado en una operación difiriese de su valor razonable, la diferencia deberá registrarse atendiendo a la realidad económica de la operación." & vbNewLine & _
"La valoración posterior se realizará de acuerdo con lo previsto en las correspondientes normas." & vbNewLine & _
"Esta norma de valoración afecta a las partes vinculadas que se explicitan en la Norma nº 13ª de elaboración de las cuentas anuales. En este sentido: " & vbNewLine & _
"a) Se entenderá que una empresa forma parte del grupo cuando ambas estén vinculadas por una relación de control, directa o indirecta, análoga a la prevista en el artículo 42 del Código de Comercio, o cuando las empresas estén controladas por cualquier medio por una o varias personas jurídicas que actúen conjuntamente o se hallen bajo dirección única por acuerdos o cláusulas estatutarias. " & vbNewLine & _
"b) Se entenderá que una empresa es asociada cuando, sin que se trate de una empresa de grupo en el sentido señalado, la empresa o las personas físicas dominantes, ejerzan sobre esa empresa asociada una influencia significativa, tal como se desarrolla detenidamente en la citada Norma de registro y valoración 13ª. " & vbNewLine & _
"c) Una parte se considera vinculada a otra cuando una de ellas ejerce o tiene la posibilidad de ejercer directa o indirectamente o en virtud de pactos o acuerdos entre accionistas o partícipes, el control sobre otra o una influencia significativa en la toma de decisiones financieras y de explotación de la otra, tal como se detalla detenidamente en la Norma de registro y valoración 15ª."


        ' Opens the key element; every section routine here uses the same Clave/Codigo/Valor
        ' layout, so a reader of the XML can handle all keys the same way and tell them apart only
        ' by Codigo.
        documentoXml.WriteStartElement("Clave")
        ' The section code is a fixed literal with no check against the other routines, so giving
        ' two routines the same literal would produce two keys with one code.
        documentoXml.WriteElementString("Codigo", "9049001")
        ' WriteElementString escapes markup characters such as & and < in the text, so the
        ' narrative with its accents, percent sign and parentheses needs no preprocessing. The
        ' vbNewLine breaks go into the element text as they are, and a conforming XML reader gives
        ' them back with CR LF normalized to LF.
        documentoXml.WriteElementString("Valor", cadena)
        ' Closes Clave; without this call the next routine's Clave would be written nested inside
        ' this one instead of beside it.
        documentoXml.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Writes the notes on true and fair view, accounting principles, estimates, comparability,
    ''' multi-line items, changes of criteria, error correction and liquidation. ejercicio is the
    ''' only input and appears only in section 3 of the text.
    ''' </summary>
    Private Sub memoriaApartado2(ByVal documentoXml As XmlTextWriter, ByVal ejercicio As Integer)
        ' ejercicio is joined with &, so VB converts the Integer to its decimal digits. The same
        ' number appears twice in the estimates paragraph: once as the year in which the impact is
        ' evaluated and once as the year of the closing date. For a value N the text reads
        ' "durante el ejercicio N" and later ends that date phrase with "de N". No range check is
        ' made, so zero or a negative value is written as it stands.
        Dim cadena As String = "1.- IMAGEN FIEL" & vbNewLine & _
"Las cuentas anuales se han preparado a partir de los registros contables de la Sociedad y se presentan de acuerdo con la legislación mercantil vigente y con las normas establecidas en el Plan General de Contabilidad vigente, con objeto de mostrar la imagen fiel del patrimonio, de la situación financiera y de los resultados de la Sociedad." & vbNewLine & vbNewLine & _
"No ha habido razones excepcionales por las que, no aplicar disposiciones legales en materia contable para mostrar la imagen fiel de la Sociedad, el patrimonio, la situación financiera y los resultados de la Empresa." & vbNewLine & vbNewLine & _
"La sociedad aplica el principio de empresa en funcionamiento por lo que no resulta de aplicación la Resolución de 18 de octubre de 2013 del ICAC sobre el marco de información financiera relativo a sociedades en liquidación" & vbNewLine & vbNewLine & _
"2.- PRINCIPIOS CONTABLES" & vbNewLine & _
"Para mostrar la imagen fiel, no ha habido razones excepcionales que justifiquen la falta de aplicación de algún principio contable obligatorio." & vbNewLine & _
"No se han aplicado otros principios contables no obligatorios, para mostrar la imagen fiel." & vbNewLine & vbNewLine & _
"3.- ASPECTOS CRÍTICOS DE LA VALORACIÓN Y ESTIMACIÓN DE LA INCERTIDUMBRE" & vbNewLine & _
"No ha habido cambios significativos, que afecten al ejercicio actual, con relación a estimaciones contables. " & vbNewLine & _
"Aunque las cuentas anuales han sido preparadas bajo este principio de Empresa en funcionamiento, la Sociedad evaluará durante el ejercicio " & ejercicio & " el impacto de dichos acontecimientos sobre el patrimonio neto y la situación financiera al 31 de diciembre de " & ejercicio & " y sobre los resultados de sus operaciones y los flujos de efectivo correspondientes al ejercicio anual terminado en dicha fecha." & vbNewLine & vbNewLine & _
"4.- COMPARACION DE LA INFORMACION" & vbNewLine & _
"Según la normativa vigente, se han reestructurado y reclasificado las magnitudes del ejercicio anterior para hacerlo comparable, lo cual, no ha afectado el cumplimiento del objetivo de Imagen Fiel de las cuentas correspondientes al ejercicio anterior." & vbNewLine & _
"No hay causas que impidan la comparación de las Cuentas Anuales del Ejercicio con las del precedente." & vbNewLine & vbNewLine & _
"5.- ELEMENTOS RECOGIDOS EN VARIAS PARTIDAS" & vbNewLine & _
"No hay elementos patrimoniales que con su importe, estén registrados en dos o más partidas del Balance." & vbNewLine & vbNewLine & _
"6.- CAMBIOS EN CRITERIOS CONTABLES" & vbNewLine & _
"No se han producido ajustes por cambios en los criterios contables durante el ejercicio." & vbNewLine & vbNewLine & _
"7.- CORRECIÓN DE ERRORES" & vbNewLine & _
"No se han producido ajustes por corrección de errores durante el ejercicio." & vbNewLine & vbNewLine & _
"8. LIQUIDACION SOCIETARIA." & vbNewLine & _
"La sociedad no se encuentra en proceso de liquidación por lo que no procede información en este apartado"

        ' Same key layout as the other routines; only the code and the text differ.
        documentoXml.WriteStartElement("Clave")
        ' Fixed code for this section; ejercicio does not affect it, so every year's call produces
        ' the same Codigo.
        documentoXml.WriteElementString("Codigo", "9029001")
        ' The year reaches the output only inside this prose, since it is not written as a
        ' separate element.
        documentoXml.WriteElementString("Valor", cadena)
        ' Ends the key so that later writes land at the enclosing level.
        documentoXml.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Builds the company-identification paragraph. rwEmpresa supplies the name, tax identifier,
    ''' registry province, registry date and registration references, and rwActividadPrincipal
    ''' supplies only its "descripcion" column. Both rows are read by column name, so each named
    ''' column must exist in the row's table or the DataRow indexer throws.
    ''' </summary>
    Private Sub memoriaApartado1(ByVal documentoXml As XmlTextWriter, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer, ByVal rwActividadPrincipal As DataRow)
        ' The activity description is inserted verbatim into the corporate-purpose sentence, which
        ' then adds its own period, so a description that already ends in a period shows two.
        Dim descripcionCnae As String = rwActividadPrincipal("descripcion")
        ' The underscores stay in the sentence when the registry date is null, leaving a visible
        ' blank where the date would go.
        Dim fechaRegistro As String = "___________"
        ' This check comes before CDate because converting DBNull with CDate throws.
        If Not IsDBNull(rwEmpresa("fecharegistro")) Then
            ' ToLongDateString uses the current thread culture's long date pattern, so the date's
            ' wording and language depend on the culture settings where the code runs rather than
            ' on the data.
            fechaRegistro = CDate(rwEmpresa("fecharegistro")).ToLongDateString
        End If
        ' The province is read here for the registry sentence and read again straight from the row
        ' for the last sentence; both reads give the same value.
        Dim provinciaRegistro As String = rwEmpresa("provinciaregistro")
        ' Collects the registration references in a fixed order: IRUS, Tomo, Folio, Hoja. It
        ' starts empty so that the first reference present gets no leading comma.
        Dim registrosMercantiles As String = ""
        ' Each reference is added only when its column is not empty; an empty column adds neither
        ' its label nor a separator.
        If rwEmpresa("irus") <> "" Then
            ' IRUS can only come first, so it never needs a comma; its piece starts with a space.
            registrosMercantiles = registrosMercantiles & " IRUS " & rwEmpresa("irus")
        End If
        ' Tomo follows the same pattern as the remaining references: check for content, add a
        ' separator if needed, then append label and value.
        If rwEmpresa("tomo") <> "" Then
            ' The comma goes in only when an earlier reference is already present. For example,
            ' with only tomo "12" and hoja "M-3" filled, the result is " Tomo 12, Hoja M-3".
            If registrosMercantiles <> "" Then registrosMercantiles = registrosMercantiles & ", "
            ' The Tomo piece starts with a space like IRUS, so after a present IRUS the join is ",
            ' " plus that space. For example, irus "A" and tomo "12" give " IRUS A,  Tomo 12",
            ' with two spaces before Tomo.
            registrosMercantiles = registrosMercantiles & " Tomo " & rwEmpresa("tomo")
        End If
        ' Folio is checked the same way; its position after Tomo is fixed by the order of these
        ' blocks.
        If rwEmpresa("folio") <> "" Then
            ' Same separator rule: a comma only when IRUS or Tomo has already been added.
            If registrosMercantiles <> "" Then registrosMercantiles = registrosMercantiles & ", "
            ' The Folio and Hoja pieces have no leading space, because the ", " separator supplies
            ' it. When Folio is the first reference present, though, the result begins with
            ' "Folio" and no space.
            registrosMercantiles = registrosMercantiles & "Folio " & rwEmpresa("folio")
        End If
        ' Hoja is the last reference checked, so it always comes at the end of the list.
        If rwEmpresa("hoja") <> "" Then
            ' Comma only when any earlier reference is present.
            If registrosMercantiles <> "" Then registrosMercantiles = registrosMercantiles & ", "
            ' Completes the list. With all four present, the result is " IRUS a,  Tomo b, Folio c,
            ' Hoja d", with the double space coming from the Tomo piece.
            registrosMercantiles = registrosMercantiles & "Hoja " & rwEmpresa("hoja")
        End If

        ' Three paragraphs separated by blank lines: identification and registration, corporate
        ' purpose, and province of activity. The company name is read twice from the row. The
        ' legal form and the indefinite duration are fixed words, and no column can change them.
        ' The province sentence reads the row again rather than using provinciaRegistro, and gives
        ' the same text.
        Dim cadena As String = rwEmpresa("nombre") & " con CIF Nº " & rwEmpresa("cIf") & ", inscrita en el Registro Mercantil de " & provinciaRegistro & ", " & registrosMercantiles & ", se constituyo el  " & fechaRegistro & " como sociedad limitada en España, por un periodo indefinido." & vbNewLine & vbNewLine &
"El objeto social de " & rwEmpresa("nombre") & " según se define en sus Estatutos Sociales se centra en " & descripcionCnae & "." & vbNewLine & vbNewLine &
"La sociedad, fundamentalmente, desarrolla sus actividades en la provincia de " & rwEmpresa("provinciaregistro") & "."

        ' Same key layout as the other section routines.
        documentoXml.WriteStartElement("Clave")
        ' Fixed code for this section, whatever the company rows contain.
        documentoXml.WriteElementString("Codigo", "9019001")
        ' The assembled paragraph is the value; its vbNewLine breaks are written as element text,
        ' and markup characters in the company data are escaped by the writer.
        documentoXml.WriteElementString("Valor", cadena)
        ' Closes this key before the caller writes anything else.
        documentoXml.WriteEndElement()

    End Sub

    ''' <summary>
    ''' Writes one key whose value is the number 1 rather than prose. It takes no data, so the value
    ''' is the same for every company and year.
    ''' </summary>
    Private Sub informacionMediambiental(ByVal documentoXml As XmlTextWriter)
        ' Uses the same Clave/Codigo/Valor layout as the memoria sections, so it sits among them
        ' as one more key.
        documentoXml.WriteStartElement("Clave")
        ' Fixed code for this key.
        documentoXml.WriteElementString("Codigo", "8099000")
        ' The Integer 1 is passed to a String parameter and VB converts it implicitly, so the
        ' element text is "1".
        documentoXml.WriteElementString("Valor", 1)
        ' Ends the key; like the other routines, this one leaves the writer at the level where it
        ' found it.
        documentoXml.WriteEndElement()

    End Sub


End Module
