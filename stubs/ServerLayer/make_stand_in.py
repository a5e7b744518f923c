#!/usr/bin/env python3
"""Writes the two-tier server layer stand-in (stubs/ServerLayer/*.g.cs) from the call sites in 003's proxies.

usage (from the repository root): python3 stubs/ServerLayer/make_stand_in.py [--report]

In two-tier mode the WCF clients run the server's business layer in-process:
    if (TwoTier) { mResult = new BLL.bllX(CurrentUserObj).Method(a, b); } else { mResult = client.Method(a, b); }
The server code is not in the repository. This script finds every server class the clients create
(`new BLL.x(...)`, `new SolvoRa.Report.ReportService.MyService(...)`, ...) and every method called on it,
and writes a class per server type with the constructor its callers use (Model.modUser) and each method
with the signature of the same-named operation of the client's service contract (the call in the else
branch, matched argument by argument; an argument the contract call does not name takes the type its
variable is declared with). Every body throws NotSupportedException. Hand-written members (static helpers
whose callers name no contract operation) are in ServerLayer.cs.
"""
import collections, os, re, sys

ROOT = os.getcwd()
SRC = os.path.join(ROOT, '003_FenraTo/src')
OUT = os.path.join(ROOT, 'stubs/ServerLayer')
REPORT = '--report' in sys.argv

# Server namespaces as the clients spell them -> namespace of the stand-in.
SERVER_NS = {'BLL': 'BLL', 'FenraTo.BLL': 'BLL', 'BLL.DayToDay.Demat_Stock_Transfer': 'BLL.DayToDay.Demat_Stock_Transfer',
             'SolvoRa.Report.ReportService': 'SolvoRa.Report.ReportService'}
HAND_WRITTEN = {('BLL', 'Compressor'), ('BLL', 'bllBase')}


def sources():
    for d in sorted(os.listdir(SRC)):
        p = os.path.join(SRC, d)
        if os.path.isdir(p) and (d.endswith('Proxy') or d == 'ServiceReference1'):
            for f in sorted(os.listdir(p)):
                if f.endswith('.cs'):
                    yield d, os.path.join(p, f)
    for f in ('App.xaml.cs', 'UploadFile.cs'):
        yield '', os.path.join(SRC, f)


TOKENS = re.compile(r'//[^\n]*|/\*.*?\*/|(?:\$@|@\$|@)"(?:[^"]|"")*"|\$?"(?:[^"\\\n]|\\.)*"|\'(?:[^\'\\\n]|\\.)*\'', re.S)


def blank(text):
    """Comments and string contents become spaces, so offsets stay and no match falls inside them."""
    def sp(m):
        t = m.group(0)
        if t.startswith('/'): return re.sub(r'[^\n]', ' ', t)
        q = t.index(t[-1])
        return t[:q + 1] + re.sub(r'[^\n]', ' ', t[q + 1:-1]) + t[-1]
    return TOKENS.sub(sp, text)


def close_of(s, i, o='(', c=')'):
    """Index of the bracket closing the one at s[i]."""
    d = 0
    for j in range(i, len(s)):
        if s[j] == o: d += 1
        elif s[j] == c:
            d -= 1
            if d == 0: return j
    return -1


def split_top(s):
    parts = []; d = 0; cur = []
    for ch in s:
        if ch in '(<[{': d += 1
        elif ch in ')>]}': d -= 1
        if ch == ',' and d == 0: parts.append(''.join(cur)); cur = []
        else: cur.append(ch)
    if ''.join(cur).strip(): parts.append(''.join(cur))
    return [p.strip() for p in parts]


def strip_attrs(s):
    s = s.strip()
    while s.startswith('['):
        j = close_of(s, 0, '[', ']')
        s = s[j + 1:].strip()
    return s


# ---- contracts: every interface method of the proxy folders --------------------------------------------
Param = collections.namedtuple('Param', 'mod type name')
Op = collections.namedtuple('Op', 'ret name params')
contracts = collections.defaultdict(lambda: collections.defaultdict(list))   # folder -> name -> [Op]
files = {}
for folder, path in sources():
    raw = open(path, encoding='utf-8-sig').read()
    files[path] = (folder, raw, blank(raw))
for path, (folder, raw, b) in files.items():
    for m in re.finditer(r'\binterface\s+\w+[^{;]*\{', b):
        end = close_of(b, m.end() - 1, '{', '}')
        body = raw[m.end():end]; bbody = b[m.end():end]
        pos = 0
        for seg_end in [k for k, ch in enumerate(bbody) if ch == ';']:
            seg = strip_attrs(bbody[pos:seg_end]); rseg_start = pos; pos = seg_end + 1
            mm = re.match(r'^(.+?)\s+(\w+)\s*\((.*)\)$', seg, re.S)
            if not mm or '=' in mm.group(1): continue
            rm = mm
            ps = []
            for p in split_top(rm.group(3)):
                p = strip_attrs(p)
                p = re.sub(r'\s*=.*$', '', p, flags=re.S)
                pm = re.match(r'^(?:(ref|out|params|in)\s+)?(.+?)\s+@?(\w+)$', ' '.join(p.split()))
                if pm: ps.append(Param(pm.group(1) or '', pm.group(2), pm.group(3)))
            contracts[folder][rm.group(2)].append(Op(' '.join(rm.group(1).split()), rm.group(2), ps))


# ---- call sites ----------------------------------------------------------------------------------------
def norm(e):
    e = ' '.join(e.split())
    e = re.sub(r'^(ref|out)\s+', '', e)
    if re.fullmatch(r'[\w.@]+', e): e = e.split('.')[-1].lstrip('@')
    return e


LITERAL = [(r'-?\d+', 'int'), (r'-?\d+\.\d*[mM]', 'decimal'), (r'-?\d*\.\d+|-?\d+\.\d*[dD]?', 'double'),
           (r'true|false', 'bool'), (r'"[^"]*"|string\.Empty|String\.Empty', 'string'), (r'null', 'object'), (r'DateTime\.\w+|System\.DateTime\.\w+', 'System.DateTime')]
KEYWORDS = {'return', 'new', 'out', 'ref', 'in', 'else', 'case', 'is', 'as', 'await', 'throw', 'yield', 'using', 'params', 'this'}


GEN = r'<[^<>;(){}=]*(?:<[^<>;(){}=]*(?:<[^<>;(){}=]*>[^<>;(){}=]*)*>[^<>;(){}=]*)*>'
DECL = re.compile(r'([\w.]+(?:' + GEN + r')?(?:\[,*\])*\??)\s+@?(\w+)\s*(?=[,;=)])')
_decls = {}


def decls(path):
    """name -> [(offset, type)] of every declaration-like `Type name` in a file."""
    if path not in _decls:
        d = collections.defaultdict(list)
        for m in DECL.finditer(files[path][2]):
            t = m.group(1)
            if t in KEYWORDS or t == 'var' or t.split('.')[-1] in KEYWORDS: continue
            d[m.group(2)].append((m.start(), t))
        b = files[path][2]
        for m in re.finditer(r'\bvar\s+@?(\w+)\s*=\s*new\s+([\w.]+(?:' + GEN + r')?)\s*\(', b):
            e = close_of(b, m.end() - 1)
            if e > 0 and b[e + 1:].lstrip().startswith(';'):
                d[m.group(1)].append((m.start(), m.group(2)))   # `var x = new T(...);`
        for v in d.values(): v.sort()
        _decls[path] = d
    return _decls[path]


def declared_type(name, folder, path, before):
    """Type a variable/field/parameter named `name` is declared with (nearest one before the call, then the folder)."""
    ds = [t for p, t in decls(path).get(name, []) if p < before]
    if ds: return ds[-1]
    for p, (f, raw, b) in files.items():
        if f == folder and p != path and decls(p).get(name):
            return decls(p)[name][-1][1]
    return None


def class_spans(path):
    """(start, end) of every class body in a file (blanked text)."""
    b = files[path][2]
    return [(m.end() - 1, close_of(b, m.end() - 1, '{', '}')) for m in re.finditer(r'\bclass\s+\w+[^{;]*\{', b)]


def lhs_type(lhs, folder, path, pos):
    """Type of the variable a value is assigned to. A member of a holder object (`completion.mResult`, written
    in closure classes whose holder class follows the call) is looked up first in the closure class around the
    call: the class nested directly in the client."""
    name = lhs.split('.')[-1].lstrip('@')
    if '.' in lhs:
        spans = sorted([s for s in class_spans(path) if s[0] < pos < s[1]])
        if len(spans) >= 2:
            s, e = spans[1]
            ds = [t for p, t in decls(path).get(name, []) if s < p < e]
            if ds: return ds[-1]
    return declared_type(name, folder, path, pos)


def arg_type(e, folder, path, pos):
    e0 = ' '.join(re.sub(r'^(ref|out)\s+', '', e.strip()).split())
    for rx, t in LITERAL:
        if re.fullmatch(rx, e0): return t
    mm = re.fullmatch(r'\(\s*([\w.<>\[\]]+)\s*\)\s*[\w.]+', e0)
    if mm: return mm.group(1)
    if re.fullmatch(r'[\w.@]+', e0):
        return declared_type(e0.split('.')[-1].lstrip('@'), folder, path, pos)
    if re.fullmatch(r'[\w.@]+\.(Trim|ToString|ToUpper|ToLower|Replace)\(.*\)', e0): return 'string'
    mm = re.fullmatch(r'default\((.+)\)', e0)
    if mm: return mm.group(1)
    mm = re.fullmatch(r'([\w.@]+)\.ToArray\(\)', e0)
    if mm:
        t = declared_type(mm.group(1).split('.')[-1].lstrip('@'), folder, path, pos)
        m2 = t and re.fullmatch(r'(?:[\w.]*\.)?(?:List|IEnumerable|ObservableCollection)<(.+)>', t)
        if m2: return m2.group(1) + '[]'
    mm = re.fullmatch(r'new\s+([\w.<>, \[\]]+?)\s*[({].*', e0, re.S)
    if mm: return mm.group(1)
    return None


Call = collections.namedtuple('Call', 'folder path line method args ret score')
classes = collections.OrderedDict()        # (ns, name) -> {'ctor': set of argcounts, 'calls': [Call]}
unresolved = []


def client_classes():
    names = set()
    for dp, dn, fn in os.walk(SRC):
        for f in fn:
            if f.endswith('.cs'):
                names |= set(re.findall(r'\bclass\s+(\w+)', open(os.path.join(dp, f), encoding='utf-8-sig', errors='replace').read()))
    return names


CLIENT_CLASSES = client_classes()


def server_class(q):
    q = q.replace('global::', '')
    if '.' in q:
        ns, name = q.rsplit('.', 1)
        if ns in SERVER_NS: return SERVER_NS[ns], name
    elif re.match(r'((bll|BLL|Bll)\w+|bal[A-Z]\w*)$', q) and q not in CLIENT_CLASSES:
        return 'BLL', q   # named bare under the files' `using BLL;`
    return None


NEXT_SERVER = re.compile(r'new\s+(?:global::)?(?:' + '|'.join(re.escape(k) for k in SERVER_NS) + r')\.\w+\s*\(')


def else_call(b, start, method, nargs, folder):
    """The call of the same operation in the else branch: the first `.method(` after the server call."""
    stop = min(len(b), start + 6000)
    nxt = NEXT_SERVER.search(b, start, stop)
    if nxt: stop = nxt.start()
    for m in re.compile(r'\.\s*' + re.escape(method) + r'\s*\(').finditer(b, start, stop):
        e = close_of(b, m.end() - 1)
        return split_top(b[m.end():e])
    return None


METHOD = re.compile(r'(?:public|private|internal|protected)\s+(?:(?:static|override|virtual|async|new)\s+)*([\w.]+(?:' + GEN + r')?(?:\[\])*)\s+\w+\s*\([^;{}]*\)\s*\{')


def local(t):
    """A type of the client itself (FenraTo.*) is not seen by the server layer: object."""
    return 'object' if re.match(r'(global::)?FenraTo\.', t) else t


def canon(t):
    t = re.sub(r'\b(global::|System\.Collections\.Generic\.|System\.Collections\.ObjectModel\.|System\.Data\.|System\.|Model\.)', '', ' '.join(t.split())).replace(' ', '')
    return re.sub(r'\bNullable<(\w+)>', r'\1?', t)


def record(cls, folder, path, b, raw, call_start, method, args_start, args_end, lhs_pos):
    args = split_top(raw[args_start:args_end]) if raw[args_start:args_end].strip() else []
    bargs = split_top(b[args_start:args_end]) if b[args_start:args_end].strip() else []
    line = b.count('\n', 0, call_start) + 1
    classes.setdefault(cls, {'ctor': set(), 'calls': []})
    mods = [(re.match(r'^(ref|out)\s', a) or [None, ''])[1] if re.match(r'^(ref|out)\s', a) else '' for a in bargs]
    ops = contracts[folder].get(method) or [o for f in contracts for o in contracts[f].get(method, [])]
    ops = [o for o in ops if len(o.params) == len(bargs)]
    ecall = else_call(b, args_end, method, len(bargs), folder)
    types = [None] * len(bargs); names = [None] * len(bargs); ret = None
    if ops:
        op = ops[0]
        for o in ops:
            if [p.mod for p in o.params] == mods: op = o; break
        ret = op.ret
        if ecall is not None and len(ecall) == len(bargs) and [norm(x) for x in ecall] != [norm(x) for x in bargs]:
            en = [norm(x) for x in ecall]
            for i, a in enumerate(bargs):
                if norm(a) in en: types[i], names[i] = op.params[en.index(norm(a))][1:]
        else:
            types = [p.type for p in op.params]; names = [p.name for p in op.params]
            if ecall is None:   # the other branch calls another operation: what the call passes decides
                for i, a in enumerate(bargs):
                    t = arg_type(a, folder, path, call_start)
                    if t and t not in ('object', 'var'): types[i] = t
    else:
        allops = contracts[folder].get(method) or [o for f in contracts for o in contracts[f].get(method, [])]
        mm = re.search(r'([\w.]+)\s*=\s*\(?\s*$', b[max(0, lhs_pos - 200):lhs_pos])
        t = mm and lhs_type(mm.group(1), folder, path, call_start)
        if t: ret = t
        elif allops: ret = allops[0].ret
        if ecall is not None and allops:
            en = [norm(x) for x in ecall]
            for o in allops:
                if len(o.params) == len(ecall):
                    for i, a in enumerate(bargs):
                        if norm(a) in en: types[i], names[i] = o.params[en.index(norm(a))][1:]
                    break
    score = sum(t is not None for t in types)
    # a variable passed by ref/out must have the parameter's exact type: its declared type beats the contract's
    for i, a in enumerate(bargs):
        mm = re.fullmatch(r'(ref|out)\s+(?:this\.)?([\w.]+)', ' '.join(a.split()))
        if mm:
            t = lhs_type(mm.group(2), folder, path, call_start)
            if t and t != 'var': types[i] = t
    for i, a in enumerate(bargs):
        if names[i] is None:
            mm = re.fullmatch(r'(?:(?:ref|out)\s+)?(?:[\w.<>\[\]]+\s+)?[\w.]*?@?(\w+)', ' '.join(a.split()))
            names[i] = mm.group(1) if mm and not re.fullmatch(r'\d+|true|false|null', mm.group(1)) else f'p{i}'
        if types[i] is None:
            mm = re.fullmatch(r'(?:ref|out)\s+([\w.<>\[\]]+)\s+\w+', ' '.join(a.split()))
            types[i] = mm.group(1) if mm and mm.group(1) != 'var' else arg_type(a, folder, path, call_start)
        if types[i] is None:
            unresolved.append(f'{os.path.relpath(path, SRC)}:{line}: {cls[1]}.{method} arg {i} `{args[i].strip()}`')
            types[i] = 'object'
    # the value is assigned to a variable: its declared type is what the caller needs
    mm = re.search(r'([\w.]+)\s*=\s*\(?\s*$', b[max(0, lhs_pos - 200):lhs_pos])
    t = mm and lhs_type(mm.group(1), folder, path, call_start)
    if t and canon(t) not in ('object', 'Object'): ret = t
    if re.search(r'\breturn\s*\(?\s*$', b[max(0, lhs_pos - 100):lhs_pos]):
        # returned as it is: the enclosing method's return type
        ms = list(METHOD.finditer(b, max(0, lhs_pos - 20000), lhs_pos))
        if ms and ms[-1].group(1) not in ('void',): ret = ms[-1].group(1)
    if ret is None:
        ret = 'object'
        mm = re.search(r'([\w.]+)\s*=\s*\(?\s*$', b[max(0, lhs_pos - 200):lhs_pos])
        if mm:
            t = lhs_type(mm.group(1), folder, path, call_start)
            if t: ret = t
        elif re.search(r'new\s+(?:System\.Collections\.Generic\.)?List<([\w.]+)>\s*\(\s*$', b[max(0, lhs_pos - 200):lhs_pos]):
            ret = 'List<' + re.search(r'List<([\w.]+)>\s*\(\s*$', b[max(0, lhs_pos - 200):lhs_pos]).group(1) + '>'
        elif re.search(r'[;{}]\s*$', b[max(0, lhs_pos - 200):lhs_pos]):
            ret = 'void'
        else:
            unresolved.append(f'{os.path.relpath(path, SRC)}:{line}: {cls[1]}.{method} return type')
    if re.search(r'\bawait\s*\(?\s*$', b[max(0, lhs_pos - 100):lhs_pos]) and not ret.startswith('System.Threading.Tasks.Task'):
        ret = 'void' if ret == 'void' else ret
        ret = 'System.Threading.Tasks.Task' + ('' if ret == 'void' else f'<{ret}>')   # awaited by the caller
    types = [local(t) for t in types]; ret = local(ret)
    seen = set(); uniq = []
    for n in names:
        k = n; j = 1
        while k in seen or k in KEYWORDS: k = f'{n}{j}'; j += 1
        seen.add(k); uniq.append(k)
    classes[cls]['calls'].append(Call(folder, path, line, method, list(zip(mods, types, uniq)), ret, score))


NEW = re.compile(r'\bnew\s+((?:global::)?[\w.]+)\s*\(')
for path, (folder, raw, b) in files.items():
    bindings = []   # (pos, var, cls)
    for m in NEW.finditer(b):
        cls = server_class(m.group(1))
        if not cls: continue
        ce = close_of(b, m.end() - 1)
        classes.setdefault(cls, {'ctor': set(), 'calls': []})
        classes[cls]['ctor'].add(len(split_top(b[m.end():ce])) if b[m.end():ce].strip() else 0)
        rest = b[ce + 1:]
        mm = re.match(r'\s*\.\s*(\w+)\s*\(', rest)
        if mm:
            a0 = ce + 1 + mm.end()
            record(cls, folder, path, b, raw, m.start(), mm.group(1), a0, close_of(b, a0 - 1), m.start())
            continue
        vm = re.search(r'(\w+)\s*=\s*$', b[max(0, m.start() - 200):m.start()])
        if vm: bindings.append((m.start(), vm.group(1), cls))
    for pos, var, cls in bindings:
        later = [p for p, v, c in bindings if v == var and p > pos]
        stop = min(later) if later else len(b)
        for mm in re.compile(r'(?<![\w.])' + re.escape(var) + r'\s*\.\s*(\w+)\s*\(').finditer(b, pos, stop):
            a0 = mm.end()
            record(cls, folder, path, b, raw, mm.start(), mm.group(1), a0, close_of(b, a0 - 1), mm.start())

# ---- writing -------------------------------------------------------------------------------------------
HEAD = ('// Stand-in, not the server: written by stubs/ServerLayer/make_stand_in.py from the clients\' two-tier\n'
        '// call sites. The server\'s business layer is not part of this repository and is not rebuilt; every\n'
        '// member throws NotSupportedException.\n')
# the contracts and clients name types through these (System, Model), so the stand-in does too
USINGS = ''.join(f'using {u};\n' for u in ('System', 'System.Collections.Generic', 'System.Collections.ObjectModel', 'System.Data', 'Model', 'Model.Paramaters'))
by_ns = collections.defaultdict(list)
for (ns, name), info in classes.items():
    if (ns, name) in HAND_WRITTEN: continue
    by_ns[ns].append((name, info))
written = []
for ns, items in sorted(by_ns.items()):
    out = [HEAD, USINGS, f'namespace {ns}\n{{\n']
    for name, info in sorted(items, key=lambda x: x[0]):
        out.append(f'    public class {name}\n    {{\n')
        for n in sorted(info['ctor']):
            out.append(f'        public {name}({"Model.modUser CurrentUserObj" if n else ""}) {{ }}\n')
        # one method per name and argument modifiers; of differing call sites the one the contract types best,
        # and beside it those whose parameter types differ (overloads)
        groups = collections.OrderedDict()
        for c in sorted(info['calls'], key=lambda c: (c.method.lower(), len(c.args))):
            groups.setdefault((c.method, tuple(m for m, t, n in c.args)), []).append(c)
        used = set()
        for (method, mods), cs in groups.items():
            cs = sorted(cs, key=lambda c: -c.score)
            sigs = []
            for c in cs:   # call sites passing other types get their own overload
                pt = tuple(canon(t) for m, t, n in c.args)
                if any(pt == s[1] for s in sigs): continue
                shape = (method, tuple(bool(m) for m in mods), pt)
                if shape in used: continue   # ref and out cannot tell two overloads apart
                used.add(shape)
                if c.score < cs[0].score and any(canon(t) == 'object' for m, t, n in c.args): continue
                sigs.append((c, pt))
            for c, pt in sigs:
                ps = ', '.join((m + ' ' if m else '') + f'{t} {n}' for m, t, n in c.args)
                out.append(f'        public {c.ret} {c.method}({ps}) {{ throw new System.NotSupportedException(BLL.StandIn.Message); }}\n')
        out.append('    }\n\n')
    out[-1] = out[-1].rstrip() + '\n'
    out.append('}\n')
    fn = os.path.join(OUT, ns + '.g.cs')
    open(fn, 'w').write(''.join(out)); written.append(fn)
print(f'{sum(len(v) for v in by_ns.values())} classes, {sum(len(set(c.method for c in i["calls"])) for v in by_ns.values() for n, i in v)} methods in {len(written)} files')
if REPORT:
    for u in unresolved: print('unresolved:', u)
    for (ns, name), info in classes.items():
        if info['ctor'] != {1}: print('constructor', ns, name, info['ctor'])
