#!/usr/bin/env python3
"""Derives the company database's tables and columns from the program's own SQL.

Reads every .vb file of 002_ElreLix/src, joins each statement's string literals, and collects
the tables and columns that SQL sent to the company database (bdEmpresaServer) names: INSERT
column lists, UPDATE assignments, qualified table.column references, and the bare columns of
single-table SELECT/UPDATE/DELETE statements. Tables that the common database creates, or that
the SQL qualifies with _god_comun, are left out.

  derivar.py            prints "tabla<TAB>columna<TAB>tipo" lines
  derivar.py --comun    the same for the common database (bdComunServer, and tables qualified _god_comun)
  derivar.py [--comun] --comprobar USER PASS DB
                        checks that each of those columns exists in database DB on 127.0.0.1
"""
import glob, os, re, subprocess, sys
from collections import defaultdict

RAIZ = os.path.join(os.path.dirname(os.path.abspath(__file__)), "..", "..", "002_ElreLix", "src")
PALABRAS = set("""select from where and or not null is in like between join left right inner outer on as
 order by group having limit desc asc distinct count sum max min avg concat if ifnull coalesce case when then
 else end true false date year month day now curdate insert into values update set delete union all
 round abs cast char decimal signed unsigned interval substring replace trim lower upper length date_format
 str_to_date exists any datediff sign floor ceil greatest least lpad rpad left right mid convert using utf8
 collate utf8mb4_unicode_ci separator group_concat div mod format date_add date_sub week quarter
 si no na o n el que desea eliminar seguro pregunta sin concept""".split())

def logicas(texto):
    """Statements of a file with their literals joined; a gap between literals becomes {expr}."""
    lineas, actual = [], ""
    for l in texto.splitlines():
        s = l.strip()
        if s.startswith("'") or s.upper().startswith("REM "):
            continue
        actual += " " + s
        if s.endswith(("_", "&", ",", "(", "+")) or s.startswith("&"):
            continue
        lineas.append(actual)
        actual = ""
    lineas.append(actual)
    # A line that opens with & belongs to the previous one.
    unidas = []
    for l in lineas:
        if unidas and l.strip().startswith("&"):
            unidas[-1] += l
        else:
            unidas.append(l)
    for l in unidas:
        partes = re.split(r'("(?:[^"]|"")*")', l)
        sql = ""
        for i, p in enumerate(partes):
            if i % 2:
                sql += p[1:-1].replace('""', '"')
            elif i and i < len(partes) - 1:
                sql += "{" + p.strip(" &") + "}"
        yield l, sql

def base_de(linea):
    if "bdEmpresaServer" in linea or "modBaseServerEmpresa.bdEmpresa" in linea or "bdEmpresa)" in linea:
        return "empresa"
    if "bdComunServer" in linea:
        return "comun"
    return None

def comunes():
    t = open(os.path.join(RAIZ, "modBaseServerComun.vb"), encoding="utf-8").read()
    return set(x.lower() for x in re.findall(r'tabla = "(\w+)"', t))

def tipo(col, valores):
    c = col.lower()
    v = " ".join(valores)
    if c in ("sincronizado",) or "formatoFechaHoraDb" in v or "HH:mm" in v:
        return "DATETIME"
    if c.startswith("id") or c.endswith("id") or c.startswith("num") and not c.startswith("numero") or c in ("orden", "ejercicio", "anio", "año", "mes", "periodo_num", "dias", "copias"):
        return "INT(11) DEFAULT 0"
    if "fecha" in c or "formatoFechaDb" in v or "yyyy-MM-dd" in v or c in ("desde", "hasta", "vencimiento", "alta", "baja", "nacimiento", "caducidad", "entrada", "salida"):
        return "DATE"
    if c.startswith("hora") and not c.startswith("horas"):
        return "TIME"
    if c in ("papelera", "contabilizado", "activo", "bloqueado", "cobrado", "pagado", "enviado", "facturado", "realizada", "realizado", "presentado", "predeterminado", "seleccionado", "leido", "firmado", "cerrado", "anulada", "anulado") or re.search(r"=\s*(True|False)\b", v):
        return "BOOLEAN DEFAULT False"
    if not c.startswith("tipo") and "exencion" not in c and (re.match(r"(importe|precio|total|base|cuota|iva|irpf|retencion|recargo|re$|dto|descuento|saldo|debe|haber|cantidad|porcentaje|coste|neto|bruto|tarifa|kms|kilometros|horas|uds|unidades|stock|pvp|margen|salario|devengo|liquido|capital|interes|amortizacion|indemnizacion|comision|subtotal|suma|casilla|cotizacion|diascotizados)", c) or "formatoDecimalDb" in v):
        return "DECIMAL(15,4) DEFAULT 0"
    if re.search(r"notas|observaciones|descripcion|concepto|texto|comentario|detalle|contenido|mensaje|cuerpo|xml|json|ruta|html|imagen|firma|direccion", c):
        return "TEXT"
    return "VARCHAR(150) DEFAULT ''"

def derivar(cual="empresa"):
    tablas = defaultdict(lambda: defaultdict(list))
    de_comun = comunes() if cual == "empresa" else set()
    for f in sorted(glob.glob(os.path.join(RAIZ, "**", "*.vb"), recursive=True)):
        for linea, sql in logicas(open(f, encoding="utf-8", errors="replace").read()):
            base = base_de(linea)
            if not re.search(r"\b(select|insert|update|delete)\b", sql, re.I):
                continue
            if cual == "comun":
                for m in re.finditer(r"_god_comun\.(\w+)(?:\.(\w+))?", sql):
                    tablas[m.group(1).lower()]
                    if m.group(2):
                        tablas[m.group(1).lower()][m.group(2).lower()]
            if base != cual:
                continue
            limpio = re.sub(r"\w*_god_comun\.\w+(\.\w+)?", " ", sql)
            limpio = re.sub(r"\{[^{}]*\}_god_comun\.\w+(\.\w+)?", " ", limpio)
            alias = {}
            for m in re.finditer(r"\b(?:from|join|update|into)\s+`?(\w+)`?(?:\s+(?:as\s+)?(?!on\b|where\b|set\b|join\b|left\b|inner\b|group\b|order\b|limit\b|right\b|values\b)(\w+))?", limpio, re.I):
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
            for m in re.finditer(r"\bupdate\s+(\w+)\s+set\s+(.*?)(?:\bwhere\b|$)", limpio, re.I):
                for a in re.finditer(r"(?:^|,)\s*(?:\w+\.)?(\w+)\s*=\s*('[^']*'|\{[^{}]*\}|[^,]*)", m.group(2)):
                    tablas[m.group(1).lower()][a.group(1).lower()].append(a.group(2))
            for m in re.finditer(r"\b(\w+)\.(\w+)\b", limpio):
                t = alias.get(m.group(1).lower())
                if t and m.group(2).lower() not in PALABRAS:
                    tablas[t][m.group(2).lower()]
            solas = [t for t in alias.values()]
            if len(set(solas)) == 1 and not re.search(r"\bjoin\b|,\s*\w+\s+where", limpio, re.I):
                t = solas[0]
                cuerpo = re.sub(r"'[^']*'|\{[^{}]*\}|\b\w+\.\w+\b", " ", limpio)
                cuerpo = re.sub(r"\b(?:from|into|update)\s+\w+", " ", cuerpo, flags=re.I)
                cuerpo = re.sub(r"\bas\s+\w+", " ", cuerpo, flags=re.I)
                cuerpo = re.sub(r"\)\s*\w+", ")", cuerpo)
                for c in re.findall(r"(?<![\w.@])([a-zA-Z_]\w*)\b(?!\s*\()", cuerpo):
                    if c.lower() not in PALABRAS and not c.lower().startswith("max") and c.lower() not in tablas:
                        tablas[t][c.lower()]
    return tablas

if __name__ == "__main__":
    cual = "comun" if "--comun" in sys.argv else "empresa"
    args = [a for a in sys.argv[1:] if a != "--comun"]
    tablas = derivar(cual)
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
            if c != "id":
                print("%s\t%s\t%s" % (t, c, tipo(c, tablas[t][c])))
