#!/usr/bin/env python3
"""Derives the company database's tables and columns from the program's own SQL.

Reads every .vb file of ElreLix/src statement by statement (continued lines, multi-line and
$"..." literals joined; a gap between literals becomes {expr}) and collects the tables and columns
that SQL sent to the company database (bdEmpresaServer) names: INSERT column lists, INSERT/UPDATE
... SET assignments, qualified table.column references, the bare columns of single-table
statements, and the columns read back by name (dr("col"), .Item("col"), dr!col) from the rows of
SELECT * / SELECT t.*. SQL held in a variable (set, &=, StringBuilder.Append, a For Each over an
array of statements) counts where the variable is sent. Types follow the names, the values
written and how the code uses the column: read into a check box, as a bare condition or through
CBool, a flag; converted, formatted, summed or computed with as a number, a number; passed to
ivaValor/retencionValor, a type's name; the rows of a list of columns count as those of SELECT *.
No column is made that nothing writes and that a SELECT t.*, ... takes by the same name from
elsewhere, nor one that the code reads only when the rows have it (Columns.Contains). Tables that the common
database creates, or that the SQL qualifies with _god_comun, are left out; so are the tables that
other code of the program creates whole (CREATE TABLE with columns) and, except when checking, the
columns that it adds itself (ALTER TABLE ... ADD COLUMN).

  derivar.py            prints "tabla<TAB>columna<TAB>tipo" lines
  derivar.py --comun    the same for the common database (bdComunServer, and tables qualified _god_comun)
  derivar.py --vb       writes ElreLix/src/modBaseServerEmpresa.Esquema.vb from both lists
  derivar.py [--comun] --comprobar USER PASS DB
                        checks that each of those columns exists in database DB on 127.0.0.1
"""
import glob, os, re, subprocess, sys
from collections import defaultdict

RAIZ = os.path.join(os.path.dirname(os.path.abspath(__file__)), "..", "..", "ElreLix", "src")
GENERADO = "modBaseServerEmpresa.Esquema.vb"
PALABRAS = set("""select from where and or not null is in like between join left right inner outer on as
 order by group having limit desc asc distinct count sum max min avg concat if ifnull coalesce case when then
 else end true false date year month day now curdate insert into values update set delete union all
 round abs cast char decimal signed unsigned interval substring replace trim lower upper length date_format
 str_to_date exists any datediff sign floor ceil greatest least lpad rpad left right mid convert using utf8
 collate utf8mb4_unicode_ci separator group_concat div mod format date_add date_sub week quarter
 si no na o n el que desea eliminar seguro pregunta sin concept""".split())
LITERAL = re.compile(r'"(?:[^"]|"")*"')

def literal(t, i):
    """The literal that starts at t[i] ('"' or '$"'), with {expr} kept for interpolations, and its end."""
    interp = t[i] == "$"
    i += 2 if interp else 1
    s = ""
    while i < len(t):
        c, doble = t[i], t[i + 1:i + 2] == t[i]
        if c == '"' and not doble:
            return s, i + 1
        if interp and c == "{" and not doble:
            j, prof = i + 1, 1
            while j < len(t) and prof:
                m = LITERAL.match(t, j)
                if m:
                    j = m.end()
                    continue
                prof += {"{": 1, "}": -1}.get(t[j], 0)
                j += 1
            s += "{" + re.sub(r"\s+", " ", LITERAL.sub('""', t[i + 1:j - 1])).split(":")[0] + "}"
            i = j
            continue
        s += c
        i += 2 if doble and (c == '"' or interp and c in "{}") else 1
    return s, i

def sentencias(t):
    """Logical statements of a file as lists of ('c', code) and ('l', literal) pieces."""
    piezas, codigo, i = [], "", 0
    while i < len(t):
        c = t[i]
        if c == '"' or (c == "$" and t[i + 1:i + 2] == '"'):
            s, i = literal(t, i)
            piezas += [("c", codigo), ("l", s)]
            codigo = ""
        elif c == "'" or (c in "Rr" and re.match(r"(?i)rem\s", t[i:i + 4]) and not codigo.strip() and not piezas):
            i = t.find("\n", i) if "\n" in t[i:] else len(t)
        elif c == "\n":
            i += 1
            sigue = re.match(r"\s*(&|\)|\b(and|or|andalso|orelse)\b)", t[i:i + 40], re.I)
            if re.search(r"(\b_|&|,|\(|\+|\{|=|\b(and|or|andalso|orelse))\s*$", codigo, re.I) or sigue and (piezas or codigo.strip()):
                codigo += " "
                continue
            yield piezas + [("c", codigo)]
            piezas, codigo = [], ""
        else:
            codigo += c
            i += 1
    yield piezas + [("c", codigo)]

def unir(piezas, vars_):
    """The SQL of a statement and the nesting depth of its outermost literals: those literals
    joined, a gap between them (other literals included) as {expr}, a line break as a space, and
    a known variable just before the first one (sql & "...") as {variable}."""
    prof, hondo = 0, []
    for tipo, p in piezas:
        hondo.append(prof)
        if tipo == "c":
            prof += len(re.findall(r"[({]", p)) - len(re.findall(r"[)}]", p))
    lits = [k for k, (tipo, _) in enumerate(piezas) if tipo == "l"]
    if not lits:
        return "", 0
    minimo = min(hondo[k] for k in lits)
    lits = [k for k in lits if hondo[k] == minimo]
    sql, hueco = "", ""
    for k, (tipo, p) in enumerate(piezas):
        if k in lits:
            if k > lits[0] and not re.match(r"[&+](.*[&+])?$", hueco.replace(" ", "").replace("_", "")):
                hueco = ","
            else:
                hueco = re.sub(r"\b(vbCrLf|vbNewLine|vbLf|vbTab|Environment\.NewLine)\b", " ", hueco).strip(" &_")
            sql += ("{" + hueco + "}" if hueco.strip() else " " if k > lits[0] else "") + p
            hueco = ""
        elif lits[0] < k < lits[-1]:
            hueco += p if tipo == "c" else '""'
        elif k < lits[0] and tipo == "c":
            m = re.search(r"\b(\w+)\s*&\s*$", p)
            if m and m.group(1) in vars_:
                sql += "{" + m.group(1) + "}"
    return sql, minimo

def base_de(codigo):
    if re.search(r"bdEmpresaServer|modBaseServerEmpresa\.bdEmpresa|bdEmpresa\)|bdEmpresaActual|campoEmpresa|crearTablaEmpresa", codigo):
        return "empresa"
    if re.search(r"bdComunServer|campoComun|crearTablaComun", codigo):
        return "comun"
    return None

def estados(texto):
    """Each statement as (code, [sql...], [(base, table, column, use) read from rows]). Variables that hold
    SQL, and variables that hold the rows of SELECT * / SELECT t.*, are followed within each method."""
    vars_, usados, filas, valores_, numericas, guardadas = {}, set(), {}, {}, {}, set()
    for piezas in sentencias(texto):
        codigo = " ".join(p if t == "c" else '""' for t, p in piezas).strip()
        crudo = "".join(p if t == "c" else '"%s"' % p for t, p in piezas)
        if re.match(r"(?i)((private|public|friend|protected|shared|overrides|overloads|async)\s+)*(sub|function|property)\s", codigo):
            vars_, usados, filas, valores_, numericas, guardadas = {}, set(), {}, {}, {}, set()
        (sql, prof), base = unir(piezas, vars_), base_de(codigo)
        # A read that the code makes only if the rows have the column (Columns.Contains) adds none.
        guardadas.update(x.lower() for x in re.findall(r'Columns\.Contains\(\s*"(\w+)"', crudo))
        filas[")"] = fuente(unir(piezas, vars_)[0].split("{,}")[:1], base)
        # Each read of a row's column by name, with how the code uses it (uso).
        lecturas = [(filas[v][0], t, c, "?" * (c.lower() in guardadas) + uso(crudo[:m.start()], crudo[m.end():], numericas))
                    for m in re.finditer(r'(\b\w+|\))(?:\.Rows\([^()]*\))?(?:(?:\.Item)?\(\s*"(\w+)"\s*\)|!(\w+))', crudo)
                    for v, c in [(m.group(1), m.group(2) or m.group(3))] if filas.get(v) and c.lower() not in filas[v][1]
                    for t in [filas[v][3].get(c.lower()) if filas[v][3] is not None else filas[v][2]] if t]
        numericas.update(re.findall(r"(?i)\b(?:dim|private|public)\s+(\w+)\s+as\s+(integer|double|decimal|long|single|boolean)\b", codigo))
        # A variable that holds a value formatted for the database, or that is declared as a number
        # or a flag, counts as such a value where SQL writes it.
        m = re.match(r"(?i)(?:dim\s+)?(\w+)(?:\s+as\s+\w+)?\s*=\s*(formato\w+Db\(.*\))$", crudo.strip())
        if m:
            valores_[m.group(1)] = m.group(2)
        asig = re.match(r"(?i)(?:dim\s+)?(\w+)(?:\(\))?(?:\s+as\s+(?:new\s+)?[\w.()]+)?\s*(&?=)\s*(\{|""|(\w+)\s*&)|(\w+)\.Append(Line)?\(", codigo)
        if asig and not re.match(r"(?i)(if|for|while|return|call|elseif|case)$", asig.group(1) or "") and sql and prof <= (asig.group(3) == "{" or bool(asig.group(5))):
            v = asig.group(1) or asig.group(5)
            if asig.group(2) == "&=" or asig.group(4) == v or asig.group(5):
                vars_[v] = (vars_.get(v) or [""])[:-1] + [(vars_.get(v) or [""])[-1] + " " + sql.replace("{" + v + "}", "")]
            else:
                if v in usados or v not in vars_:
                    vars_[v] = []
                    usados.discard(v)
                vars_[v] += [x for x in sql.split("{,}") if x.strip()]
            if not base:
                yield codigo, [], lecturas
                continue
        m = re.match(r"(?i)for\s+each\s+(\w+)(?:\s+as\s+\w+)?\s+in\s+(\w*)", codigo)
        if m:
            vars_[m.group(1)] = list(vars_.get(m.group(2)) or [x for x in sql.split("{,}") if x.strip()])
        textos = [sql]
        for v in re.findall(r"\{(\w+)(?:\.ToString(?:\(\))?)?\}", sql) + re.findall(r"\((\w+)(?:\.ToString(?:\(\))?)?\s*,\s*[\w.]*bd\w*", codigo):
            if vars_.get(v):
                usados.add(v)
                marca = r"\{%s(?:\.ToString(?:\(\))?)?\}" % v
                textos = [re.sub(marca, lambda _: x, s) if re.search(marca, s) else s + " " + x for s in textos for x in vars_[v]][:40]
        textos = [re.sub(r"\{(\w+)\}", lambda x: "{%s}" % valores_.get(x.group(1), x.group(1) + (" As " + numericas[x.group(1)].capitalize() if x.group(1) in numericas else "")), x) for s in textos for x in s.split("{,}")]
        yield codigo, textos, lecturas
        asig = re.match(r"(?i)(?:dim\s+|for\s+each\s+)?(\w+)(?:\s+as\s+[\w.]+)?\s*(?:=|\bin\b)\s*(.*)", codigo)
        if asig:
            v, resto = asig.group(1), asig.group(2)
            m = re.match(r"(\w+)\.Rows\b", resto)
            if m and m.group(1) in filas:
                filas[v] = filas[m.group(1)]
                continue
            filas[v] = fuente(textos, base)

def fuente(textos, base):
    """(base, select-list words, table, None) of SELECT * / SELECT t.* rows; for a list of columns,
    (base, set(), None, {name: table}) of the columns that it selects by their own name (t.col, or
    col of a single table), or None."""
    for s in textos:
        m = re.search(r"(?i)\bselect\s+(?:(\w+)\.)?\*(.*?)\bfrom\s+(\w+)(?:\s+(?:as\s+)?(\w+))?", s)
        if base and m and m.group(1) in (None, m.group(3), m.group(4)) and (m.group(1) or not re.search(r"(?i)\bjoin\b", s)):
            return base, set(w.lower() for w in re.findall(r"\w+", m.group(2))), m.group(3).lower(), None
        while re.search(r"\([^()]*\)", s):
            s = re.sub(r"\([^()]*\)", "§", s)
        m = re.match(r"(?is)\s*select\s+(?:distinct\s+)?(.*?)\bfrom\s+(\w+)(.*)", s)
        if base and m and "*" not in m.group(1):
            alias = {t.lower(): t.lower() for t in re.findall(r"(?i)\b(?:from|join)\s+(\w+)", s) if t.lower() not in PALABRAS}
            alias.update((a.lower(), t.lower()) for t, a in re.findall(r"(?i)\b(?:from|join)\s+(\w+)\s+(?:as\s+)?(?!on\b|where\b|join\b|left\b|inner\b|right\b|group\b|order\b|limit\b)(\w+)", s))
            unica = m.group(2).lower() if len(set(alias.values())) == 1 else None
            nombres = {}
            for a, c in re.findall(r"(?:^|,)\s*(?:(\w+)\.)?(\w+)\s*(?=,|$)", m.group(1).strip()):
                t = alias.get(a.lower()) if a else unica
                if t:
                    nombres[c.lower()] = t
            return base, set(), None, nombres

def uso(antes, despues, numericas):
    """How the code uses a value that it reads from a row: as a flag (a check box, a bare
    condition, CBool, a Boolean variable), a number (CDbl, FormatNumber..., a numeric variable), the name of a VAT or
    withholding type (ivaValor, retencionValor), content such as an image or the boxes of a
    layout (Base64ToImage, mapearImagenInterprete), or tested for NULL."""
    if re.search(r"\.Checked\s*=\s*\(*\s*$|^\s*(If|ElseIf)\s+$", antes) and re.match(r"\)*\s*(Then\b|$)", despues) or re.search(r"\bCBool\(\s*$", antes):
        return "=True"
    if re.search(r"(?i)\b(IsDBNull\(\s*|TypeOf\s*\(\s*)$", antes):
        return "null"
    if re.search(r"\b(ivaValor|retencionValor)\(\s*$", antes):
        return "nombre"
    if re.search(r"\b(Base64ToImage|mapearImagenInterprete)\(\s*$", antes):
        return "contenido"
    m = re.search(r"(?i)(\b(CDbl|CDec|CInt|CLng|FormatNumber|FormatCurrency)\(\s*|\bas\s+(integer|double|decimal|long|single|boolean)\s*=\s*|\b(\w+)\s*=\s*)$", antes)
    if m and (m.group(4) is None or m.group(4) in numericas):
        if re.match(r"(?i)boolean", m.group(3) or numericas.get(m.group(4)) or ""):
            return "=True"
        return "entero" if re.match(r"(?i)CInt|CLng|integer|long", m.group(2) or m.group(3) or numericas[m.group(4)]) else "numero"
    return ""

def comunes():
    t = open(os.path.join(RAIZ, "modBaseServerComun.vb"), encoding="utf-8").read()
    return set(x.lower() for x in re.findall(r'tabla = "(\w+)"', t))

# Amounts have two decimals, as the program's money columns had (the bank files write them as they
# are read); prices, quantities and rates keep four.
CUATRO = r"(precio|pvp|tarifa|cantidad|uds|unidades|stock|margen|porcentaje|dto|descuento|kms|kilometros|horas|tipo)"

def tipo(col, valores):
    c = col.lower()
    v = " ".join(valores)
    usos = set(valores)
    if c == "sincronizado":
        return "DATETIME DEFAULT '2020-01-01 00:00:01'"
    # Read back as the name of a VAT or withholding type (ivaValor, retencionValor).
    if "nombre" in usos:
        return "VARCHAR(150) DEFAULT ''"
    # Content (an image, the boxes of a layout): NULL until it is written where the code tests
    # for NULL, as '' is no such content.
    if "contenido" in usos:
        return "TEXT DEFAULT " + ("NULL" if "null" in usos else "''")
    if "formatoFechaHoraDb" in v or "HH:mm" in v or c.startswith("sincronizado") or re.search(r"'\d{4}-\d\d-\d\d \d\d:\d\d", v):
        return "DATETIME"
    # Read or computed as a number (CDbl, FormatNumber, a numeric variable, SUM, arithmetic,
    # col=col+1, a numeric variable written unquoted), or a NumericUpDown's value.
    numero = "numero" in usos or any(re.match(r"\s*\w+\s*[-+*/]\s*[\w{(]|\s*\{\w+ As (Double|Decimal|Single)\}\s*$", x) for x in valores)
    if any(re.fullmatch(r"\s*'?\{[\w.]*\.Value\}'?\s*", x) for x in valores):
        return "INT(11) DEFAULT 0"
    # A text box's own text, written as it is typed (not through a number or date formatter).
    entero = "entero" in usos or any(re.fullmatch(r"\s*\{\w+ As (Integer|Long)\}\s*", x) for x in valores)
    caja = not numero and not entero and re.search(r"'\{(?:textoSql\()?txt\w*\.Text\b[^{}]*\}'|\{sqlTexto\(txt\w*\.Text\)\}", v)
    bandera = c in ("papelera", "contabilizado", "activo", "bloqueado", "cobrado", "pagado", "enviado", "facturado", "realizada", "realizado", "presentado", "predeterminado", "seleccionado", "leido", "firmado", "cerrado", "anulada", "anulado", "pdf", "revisar") or re.search(r"=\s*(True|False)\b", v) and not re.search(r"Dec2Sql|formatoDecimalDb|SqlValor", v) or any(re.fullmatch(r"\s*(True|False|'?\{\w+ As Boolean\}'?)\s*", x, re.I) for x in valores)
    if not caja and not bandera and (entero and not numero or c.startswith("id") or c.endswith("id") or c.startswith("num") and (numero or not c.startswith("numero")) or c in ("orden", "ejercicio", "anio", "año", "mes", "periodo_num", "copias")):
        return "INT(11) DEFAULT 0"
    if c == "fechaprecio":
        # frmListadoPiezas shows it for every product; the products saved from document lines leave it out.
        return "DATE DEFAULT (CURRENT_DATE)"
    if not caja and ("fecha" in c or "formatoFechaDb" in v or "yyyy-MM-dd" in v or c in ("desde", "hasta", "vencimiento", "alta", "baja", "nacimiento", "caducidad", "entrada", "salida")):
        return "DATE"
    if bandera:
        return "BOOLEAN DEFAULT False"
    texto = re.search(r"'\{[^{}]*\.Text\}'", v) and "formatoDecimalDb" not in v
    if numero or not caja and not c.startswith("tipo") and "exencion" not in c and not texto and (re.match(r"(importe|precio|total|base|cuota|iva|irpf|retencion|recargo|re$|dto|descuento|saldo|debe|haber|cantidad|porcentaje|coste|neto|bruto|tarifa|kms|kilometros|horas|uds|unidades|stock|pvp|margen|salario|devengo|liquido|capital|interes|amortizacion|indemnizacion|comision|subtotal|suma|casilla|cotizacion|diascotizados)", c) or "formatoDecimalDb" in v):
        return "DECIMAL(15,%d) DEFAULT 0" % (4 if re.match(CUATRO, c) else 2)
    if re.search(r"notas|observaciones|descripcion|concepto|texto|comentario|detalle|contenido|mensaje|cuerpo|xml|json|ruta|html|imagen|firma|direccion", c):
        return "TEXT DEFAULT ''"
    return "VARCHAR(150) DEFAULT ''"

def ficheros():
    for f in sorted(glob.glob(os.path.join(RAIZ, "**", "*.vb"), recursive=True)):
        if os.path.basename(f) != GENERADO:
            yield os.path.basename(f), estados(open(f, encoding="utf-8", errors="replace").read())

def analizar(sql, base, cual, tablas, de_comun, escritas=None, sombras=None):
    if not re.search(r"\b(select|insert|update|delete)\b", sql, re.I) or re.match(r"\s*(create|alter|drop)\b", sql, re.I):
        return
    if cual == "comun":
        for m in re.finditer(r"_god_comun\.(\w+)(?:\.(\w+))?", sql):
            tablas[m.group(1).lower()]
            if m.group(2):
                tablas[m.group(1).lower()][m.group(2).lower()]
    if base != cual:
        return
    escritas, sombras = set() if escritas is None else escritas, defaultdict(set) if sombras is None else sombras
    limpio = re.sub(r"(?i)\w*_god_comun\.\w+(\.\w+)?|\bon\s+duplicate\s+key\s+update\b.*|--[^\n]*", " ", sql)
    limpio = re.sub(r"\{[^{}]*\}_god_comun\.\w+(\.\w+)?", " ", limpio)
    alias = {}
    # Tables named in FROM / JOIN, also those that follow a table or a join condition after a comma.
    for m in re.finditer(r"(?:\b(?:from|join|update|into)|\bfrom\s+\w+(?:\s+\w+)?\s*,|\bon\s+[\w.]+\s*=\s*[\w.]+\s*,)\s+`?(\w+)`?(?:\s+(?:as\s+)?(?!on\b|where\b|set\b|join\b|left\b|inner\b|group\b|order\b|limit\b|right\b|values\b)(\w+))?", limpio, re.I):
        t = m.group(1)
        if t.lower() in PALABRAS or t.lower() in de_comun or not re.match(r"^[a-zA-Z]", t):
            continue
        tablas[t.lower()]
        alias[t.lower()] = t.lower()
        if m.group(2):
            alias[m.group(2).lower()] = t.lower()
    for m in re.finditer(r"\binsert\s+into\s+(\w+)\s*\(([^)]*)\)\s*values\s*\((.*)\)", limpio, re.I):
        cols = [c.strip(" `") for c in m.group(2).split(",")]
        vals = re.split(r",(?![^{(]*[})])", m.group(3))
        for i, c in enumerate(cols):
            if re.match(r"^\w+$", c):
                tablas[m.group(1).lower()][c.lower()].append(vals[i] if i < len(vals) else "")
                escritas.add((m.group(1).lower(), c.lower()))
    for m in re.finditer(r"\b(?:update\s+(\w+)|insert\s+into\s+(\w+))\s+set\s+(.*?)(?:\bwhere\b|$)", limpio, re.I):
        for a in re.finditer(r"(?:^|,)\s*(?:\w+\.)?(\w+)\s*=\s*('[^']*'|\{[^{}]*\}|[^,]*)", m.group(3)):
            tablas[(m.group(1) or m.group(2)).lower()][a.group(1).lower()].append(a.group(2))
            escritas.add(((m.group(1) or m.group(2)).lower(), a.group(1).lower()))
    # What a SELECT t.*, ... selects beside the table's own columns: another table's column or an alias.
    plano = limpio
    while re.search(r"\([^()]*\)", plano):
        plano = re.sub(r"\([^()]*\)", "", plano)
    for m in re.finditer(r"(?is)\bselect\s+(\w+)\.\*\s*,(.*?)\bfrom\b", plano):
        if m.group(1).lower() in alias:
            sombras[alias[m.group(1).lower()]].update(x.lower() for x in re.findall(r"(\w+)\s*(?:,|$)", m.group(2).strip()))
    # Columns that the SQL computes with: summed, averaged, in arithmetic.
    calculo = re.sub(r"'[^']*'|\{[^{}]*\}", " ", limpio)
    unica = list(alias.values())[0] if len(set(alias.values())) == 1 else None
    for m in re.finditer(r"(?i)\b(?:sum|avg)\s*\(\s*(?:(\w+)\.)?(\w+)\s*\)|\b(\w+)\.(\w+)\s*[-+*/](?!\*)|[-+*/]\s*(\w+)\.(\w+)\b", calculo):
        a, c = [g for g in zip(m.groups()[::2], m.groups()[1::2]) if g[1]][0]
        t = alias.get(a.lower()) if a else unica
        if t and c.lower() != "id":
            tablas[t][c.lower()].append("numero")
    for m in re.finditer(r"\b(\w+)\.(\w+)\b", limpio):
        t = alias.get(m.group(1).lower())
        if t and m.group(2).lower() not in PALABRAS:
            tablas[t][m.group(2).lower()]
    if len(set(alias.values())) == 1 and not re.search(r"\bjoin\b|,\s*\w+\s+where", limpio, re.I):
        t = list(alias.values())[0]
        nombres = set(a.lower() for a in re.findall(r"(?:\)|'|\bas)\s+(\w+)", limpio, re.I))
        cuerpo = re.sub(r"'[^']*'|\{[^{}]*\}|\b\w+\.\w+\b", " ", limpio)
        cuerpo = re.sub(r"\b(?:from|into|update)\s+\w+", " ", cuerpo, flags=re.I)
        cuerpo = re.sub(r"\bas\s+\w+", " ", cuerpo, flags=re.I)
        cuerpo = re.sub(r"\)\s*\w+", ")", cuerpo)
        for c in re.findall(r"(?<![\w.@])([a-zA-Z_]\w*)\b(?!\s*\()", cuerpo):
            if c.lower() not in PALABRAS | nombres and not c.lower().startswith("max") and c.lower() not in tablas:
                tablas[t][c.lower()]

def derivar(cual="empresa", generar=True):
    tablas = defaultdict(lambda: defaultdict(list))
    de_comun = comunes() if cual == "empresa" else set()
    creadas, enteras, escritas, sombras, si_hay = set(), set(), set(), defaultdict(set), []
    for nombre, sentencias_ in ficheros():
        for codigo, textos, lecturas in sentencias_:
            base = base_de(codigo)
            for sql in textos:
                analizar(sql, base, cual, tablas, de_comun, escritas, sombras)
                # What other code of the program creates: by ALTER TABLE, or whole by CREATE TABLE.
                if nombre.startswith("modBaseServerEmpresa"):
                    continue
                b = "comun" if nombre.startswith("modBaseServerComun") else base
                creadas.update((b, t.lower(), c.lower()) for t, c in re.findall(r"(?i)\balter\s+table\s+(\w+)\s+add\s+(?:column\s+)?(\w+)", sql))
                m = re.search(r"(?i)\bcreate\s+table\s+(?:if\s+not\s+exists\s+)?(\w+)\s*\((.*)", sql)
                if m and re.search(r"(?i),\s*\w+\s+(int|varchar|decimal|date|text|boolean)", m.group(2)):
                    enteras.add((b, m.group(1).lower()))
            for b, t, c, uso in lecturas:
                if b == cual and t not in de_comun:
                    (si_hay if uso[:1] == "?" else tablas[t][c.lower()]).append((t, c.lower(), uso.strip("?")) if uso[:1] == "?" else uso)
    for t, c, uso in si_hay:
        if c in tablas.get(t, {}):
            tablas[t][c].append(uso)
    if cual == "empresa":
        # frmComprobarImpuestos.GuardarCsvModelo writes the CSV of models 111, 115, 130 and 303 into a
        # table whose name it builds from the model's number, on a connection of its own.
        for n in (111, 115, 130, 303):
            for c in ("ejercicio", "periodo", "csv"):
                tablas["modelo%d" % n][c]
        # The boxes of the payslip interpreter's layout ("0,1x0,2x0,3x0,1"), that
        # modNominaInterprete.guardarInterpretado writes through a column name held in a variable
        # and reads, tested with IsDBNull, from rows handed to mapearImagenInterprete.
        for c in ("fecha", "liquido", "irpf", "devengo", "segsocempresa", "tc1", "planpensiones"):
            tablas["cont_nominas_ocr"][c] += ["contenido", "null"]
    for t in list(tablas):
        for c in list(tablas[t]):
            # A column that nothing writes and that a SELECT t.*, ... also takes from elsewhere by the
            # same name would shadow that one in the rows read.
            if (cual, t, c) in creadas and generar or c == "id" or c in sombras[t] and (t, c) not in escritas:
                del tablas[t][c]
        if (cual, t) in enteras or t == "control" and cual == "empresa":
            del tablas[t]
    return tablas

CABECERA = """Imports MySql.Data.MySqlClient

' GENERATED by tests/esquema/derivar.py --vb from the program's own SQL: mend the derivation there.
Partial Module modBaseServerEmpresa

    ''' <summary>
    ''' Creates the company database nombreBd, or brings it up to version. versionActual is the version
    ''' stored in the company's own control table (0 for a new database), so every column whose
    ''' threshold is at or above it is added; nueva forces every statement. The tables and columns are
    ''' the ones that the program's SQL reads and writes on bdEmpresaServer (tests/esquema/derivar.py
    ''' lists them); the payroll tables come from modBaseNominas.actualizarEmpresa. A new database gets
    ''' the chart of accounts copied from pgc2008, and the stored version is written last, so an
    ''' interrupted run repeats on the next start.
    ''' </summary>
    Friend Sub actualizaBaseEmpresaServer(nombreBd As String, version As Double, drEmpresa As DataRow, nueva As Boolean)
        ' modConexionServer closes conexionServidor once it has handed out a connection of its own.
        If conexionServidor.State <> ConnectionState.Open Then conectar()
        conexion = conexionServidor
        bdEmpresa = nombreBd
        ing_version = nueva
        versionActual = 0

        frmProgreso.Show()
        frmProgreso.pbProceso.Maximum = %d
        Dim indice As Integer = 0

        crearBd(bdEmpresa)
        conexion.ChangeDatabase(bdEmpresa)
        Dim tabla = "control"
        actualizartablas(tabla)
        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN version VARCHAR(25) DEFAULT '0'", version)
        Dim rwControl As DataTable = consultarRegistros("SELECT * FROM control")
        If rwControl.Rows.Count > 0 Then
            Double.TryParse(Convert.ToString(rwControl.Rows(0)("version")), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, versionActual)
        End If
        actualizarTablasComunesEmpresa()
"""
PIE = """
        indice += 1
        frmProgreso.progreso(indice)
        modBaseNominas.actualizarEmpresa(bdEmpresa, versionActual, ing_version)
        If consultarRegistros("SELECT id FROM cont_cuentas LIMIT 1").Rows.Count = 0 Then
            cargarTablas("pgc2008")
        End If
        ' The inspections' checklists, which no form writes (inspecciones.xml beside the program).
        If consultarRegistros("SELECT id FROM extintor_conf_informeinspeccion LIMIT 1").Rows.Count = 0 Then
            cargarTablas("extintor_conf_informeinspeccion")
        End If
        ' The walk-in customer "CLIENTES" that the TPV and the bookings take as theirs, and that the
        ' client list keeps from being edited or deleted.
        If consultarRegistros("SELECT id FROM ing_clientes WHERE nombre='CLIENTES'").Rows.Count = 0 Then
            modConexionServer.execSql("INSERT INTO ing_clientes (nombre) VALUES ('CLIENTES')", bdEmpresa)
            modConexionServer.execSql("INSERT INTO ing_clientes_locales (idcliente, nombrecomercial) SELECT id, nombre FROM ing_clientes WHERE nombre='CLIENTES'", bdEmpresa)
        End If
        ' The one row of the payslip interpreter's layout: its SQL updates every row of the table and
        ' joins it to each worker.
        If consultarRegistros("SELECT id FROM cont_nominas_ocr LIMIT 1").Rows.Count = 0 Then
            modConexionServer.execSql("INSERT INTO cont_nominas_ocr (recortar) VALUES (0)", bdEmpresa)
        End If
        actualizarCodigosMunicipiosCliente()

        Dim comando As New MySqlCommand(If(rwControl.Rows.Count = 0, "INSERT INTO control (version) VALUES (@version)", "UPDATE control SET version=@version"), conexion)
        comando.Parameters.AddWithValue("@version", version.ToString(Globalization.CultureInfo.InvariantCulture))
        comando.ExecuteNonQuery()
        frmProgreso.Close()
    End Sub

    ''' <summary>
    ''' Tables and columns that the program's SQL reads on bdComunServer and that
    ''' actualizaBaseComunServer does not create. Every error is swallowed, so a column that already
    ''' exists is left as it is.
    ''' </summary>
    Private Sub actualizarTablasComunesEmpresa()
        Dim tabla As String
"""
FINAL = """    End Sub

    Private Sub actualizarCampoComun(sql As String)
        Try
            modConexionServer.execSql(sql, bdComunServer)
        Catch ex As Exception
        End Try
    End Sub

End Module
"""

def vb():
    emp, com = derivar("empresa"), derivar("comun")
    out = [CABECERA % (len(emp) + 1)]
    for t in sorted(emp):
        out.append('\n        indice += 1\n        frmProgreso.progreso(indice)\n        tabla = "%s"\n        actualizartablas(tabla)\n' % t)
        out += ['        actualizarCampos("ALTER TABLE " & tabla & " ADD COLUMN %s %s", version)\n' % (c, tipo(c, emp[t][c])) for c in sorted(emp[t])]
    out.append(PIE)
    for t in sorted(com):
        out.append('\n        tabla = "%s"\n        modConexionServer.execSql("CREATE TABLE IF NOT EXISTS " & tabla & " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))", bdComunServer)\n' % t)
        out += ['        actualizarCampoComun("ALTER TABLE " & tabla & " ADD COLUMN %s %s")\n' % (c, tipo(c, com[t][c])) for c in sorted(com[t])]
    out.append(FINAL)
    open(os.path.join(RAIZ, GENERADO), "w", encoding="utf-8").write("".join(out))

if __name__ == "__main__":
    cual = "comun" if "--comun" in sys.argv else "empresa"
    args = [a for a in sys.argv[1:] if a != "--comun"]
    if args and args[0] == "--vb":
        sys.exit(vb())
    tablas = derivar(cual, args[:1] != ["--comprobar"])
    if args and args[0] == "--comprobar":
        usuario, clave, bd = args[1:4]
        salida = subprocess.run(["mariadb", "-h127.0.0.1", "-u" + usuario, "-p" + clave, "-N", "-e",
                                 "SELECT LOWER(table_name), LOWER(column_name) FROM information_schema.columns WHERE table_schema='%s'" % bd],
                                capture_output=True, text=True, check=True).stdout
        hay = set(tuple(l.split("\t")) for l in salida.splitlines())
        faltan = [(t, c) for t in tablas for c in list(tablas[t]) + ["id"] if (t, c) not in hay]
        for t, c in faltan:
            print("falta", t, c)
        print("%d tablas, %d columnas; faltan %d" % (len(tablas), sum(len(v) for v in tablas.values()), len(faltan)))
        sys.exit(1 if faltan else 0)
    for t in sorted(tablas):
        for c in sorted(tablas[t]):
            print("%s\t%s\t%s" % (t, c, tipo(c, tablas[t][c])))
