// The client script of every page (<script src="/Includes/UL_Common.js"></script>): the toolbar, the
// message box, links and windows, and the control properties the object managers set.

function FnEl(id) { return document.getElementById(id); }

// The toolbar: a button for each action letter of HdnStrTag (the ACR of the menu); a button sets
// ToolTxt and clicks btnToolHidden (btnGHUHidden for G, H and U where the page has it).
var objTB = {
    Names: { N: 'Add', M: 'Modify', V: 'View', D: 'Delete', F: 'Draft', C: 'Confirm', A: 'Approve', R: 'Reject',
             G: 'Get Draft', H: 'History', U: 'Unauthorised', E: 'Execute', P: 'Print', L: 'Clear', Z: 'Cancel' },
    Built: false,
    Build: function (state) {
        objTB.Built = true;
        var bar = FnEl('TTToolBar');
        if (!bar) {
            var form = document.forms[0];
            if (!form) return;
            bar = document.createElement('div');
            bar.id = 'TTToolBar';
            form.insertBefore(bar, form.firstChild);
        }
        bar.innerHTML = '';
        var tag = FnEl('HdnStrTag') ? FnEl('HdnStrTag').value : '';
        var letters = (tag + 'Z').split('');
        for (var i = 0; i < letters.length; i++) {
            var c = letters[i];
            if (!objTB.Names[c] || bar.querySelector('[data-action="' + c + '"]')) continue;
            var btn = document.createElement('input');
            btn.type = 'button';
            btn.value = objTB.Names[c];
            btn.setAttribute('data-action', c);
            btn.onclick = function () { objTB.Action(this.getAttribute('data-action')); };
            bar.appendChild(btn);
        }
    },
    // Marks the button of the current action.
    fnChangeTBBtn: function (state) {
        var bar = FnEl('TTToolBar');
        if (!bar || !FnEl('ToolTxt')) return;
        var btns = bar.getElementsByTagName('input');
        for (var i = 0; i < btns.length; i++)
            btns[i].style.fontWeight = btns[i].getAttribute('data-action') == FnEl('ToolTxt').value ? 'bold' : 'normal';
    },
    Action: function (c) {
        if (FnEl('PrevToolTxt') && FnEl('ToolTxt')) FnEl('PrevToolTxt').value = FnEl('ToolTxt').value;
        if (FnEl('ToolTxt')) FnEl('ToolTxt').value = c;
        // a new action, not the answer to the last message box
        if (FnEl('HdnErrMsgvalue')) FnEl('HdnErrMsgvalue').value = '';
        var btn = ('GHU'.indexOf(c) >= 0 && FnEl('btnGHUHidden')) ? FnEl('btnGHUHidden') : FnEl('btnToolHidden');
        fnOnProcessStart();
        if (btn) btn.click();
    }
};

function OnPageLoad() {
    objTB.Build(FnEl('HdnScrType') ? FnEl('HdnScrType').value : '');
    objTB.fnChangeTBBtn('');
}

// Pages that register no toolbar script get theirs when the document has loaded.
document.addEventListener('DOMContentLoaded', function () { if (!objTB.Built) OnPageLoad(); });

function FnAfterTBaction(state) {
    objTB.Build(state);
    objTB.fnChangeTBBtn(state);
}

function fnOnProcessStart() { document.body.style.cursor = 'wait'; }

function fnOnProcessEnd() { document.body.style.cursor = 'default'; }

function FnSessionEnded() {
    alert('Your session has ended.');
    window.location.href = window.location.href;
}

function FnLinkUp(url) { window.location.href = url; }

function FnOpenWindow(url, name) { window.open(url, name || '_blank'); }

// A child menu item: the page opens HDNCommon ("link|window") through btnChildMnu.
function FnChildMnu(link) {
    FnEl('HDNCommon').value = link + '|ChildWindow';
    FnEl('btnChildMnu').click();
}

// Shows the MSGVALUE text of an ERRMSG message; "yesno" asks and answers Y or N, "ok" answers 1.
// The answer goes back in HdnErrMsgvalue through a click of btnHdnErrMsg.
function FnDispMsg(xml, a2, a3, btnType, title, modal, defFocus, defEvent, childMsg) {
    var doc = new DOMParser().parseFromString(xml, 'text/xml');
    var vals = doc.getElementsByTagName('MSGVALUE'), text = [];
    for (var i = 0; i < vals.length; i++) if (vals[i].textContent) text.push(vals[i].textContent);
    if (childMsg) text.push(childMsg);
    var answer = '1';
    if (btnType == 'yesno') answer = confirm(text.join('\n')) ? 'Y' : 'N';
    else if (text.length) alert(text.join('\n'));
    if (FnEl('HdnErrMsgvalue')) FnEl('HdnErrMsgvalue').value = answer;
    if (FnEl('btnHdnErrMsg')) FnEl('btnHdnErrMsg').click();
}

// The tasks an object manager names are carried out on the server; the client has nothing to add.
function FnExecuteTasks(task) { }

// The control properties of a TBLOMTASK row: each flag "true"/"y", "false"/"n" or "" (unchanged).
function FnTaskGroupsProp(ctl, enable, visible, readOnly, rowHide, clearCtl) {
    var el = FnEl(ctl);
    if (!el) return;
    var on = function (v) { return v == 'true' || v == 'y'; }, off = function (v) { return v == 'false' || v == 'n'; };
    if (on(enable)) el.disabled = false; else if (off(enable)) el.disabled = true;
    if (on(visible)) el.style.display = ''; else if (off(visible)) el.style.display = 'none';
    if (on(readOnly)) el.readOnly = true; else if (off(readOnly)) el.readOnly = false;
    var row = el.closest ? el.closest('tr') : null;
    if (row && on(rowHide)) row.style.display = 'none'; else if (row && off(rowHide)) row.style.display = '';
    if (on(clearCtl)) el.value = '';
}

// Browsers without showModalDialog: the dialog opens as a window and the call returns the old value.
// The caller's next assignment of that value names the field that the window's answer (FnAddressDone)
// goes into.
if (!window.showModalDialog) {
    window.showModalDialog = function (url, args) {
        var proto = HTMLInputElement.prototype, desc = Object.getOwnPropertyDescriptor(proto, 'value');
        var restore = function () { Object.defineProperty(proto, 'value', desc); };
        window.dialogArgs = args;
        Object.defineProperty(proto, 'value', { configurable: true, get: desc.get,
            set: function (v) { restore(); window.dialogField = this; desc.set.call(this, v); } });
        setTimeout(restore, 0);
        window.open(url, 'TTDialog', 'width=600,height=300');
        return { str: args.str };
    };
}

function FnAddressDone(str) {
    if (window.dialogField) window.dialogField.value = str;
}

// The address window (UL_Address.aspx): the fields of the address XML (<NewDataSet><Table><Field>..),
// read-only when strtag is "Y"; OK hands the edited XML back as { str: xml }.
var arrAddressFlds = ['Add1', 'Add2', 'Add3', 'City', 'State', 'Country', 'PinCode'];

function FnAddressArgs() { return window.dialogArguments || (window.opener && window.opener.dialogArgs) || { str: '', strtag: '' }; }

function FnAddressLoad() {
    var args = FnAddressArgs(), tbl = FnEl('tblAddress');
    window.returnValue = { str: args.str };
    var row = args.str ? new DOMParser().parseFromString(args.str, 'text/xml').documentElement.firstElementChild : null;
    var names = arrAddressFlds.slice(0), values = {};
    if (row) {
        names = [];
        for (var c = row.firstElementChild; c; c = c.nextElementSibling) { names.push(c.nodeName); values[c.nodeName] = c.textContent; }
    }
    for (var i = 0; i < names.length; i++) {
        var tr = tbl.insertRow(-1), inp = document.createElement('input');
        tr.insertCell(-1).appendChild(document.createTextNode(names[i]));
        inp.id = 'ADR_' + names[i];
        inp.name = names[i];
        inp.value = values[names[i]] || '';
        inp.readOnly = args.strtag == 'Y';
        tr.insertCell(-1).appendChild(inp);
    }
    if (args.strtag == 'Y') FnEl('btnAddressOk').disabled = true;
}

function FnAddressOk() {
    var doc = document.implementation.createDocument('', 'NewDataSet', null), row = doc.createElement('Table');
    var inputs = FnEl('tblAddress').getElementsByTagName('input');
    for (var i = 0; i < inputs.length; i++) {
        var el = doc.createElement(inputs[i].name);
        el.textContent = inputs[i].value;
        row.appendChild(el);
    }
    doc.documentElement.appendChild(row);
    var xml = new XMLSerializer().serializeToString(doc);
    window.returnValue = { str: xml };
    if (!window.dialogArguments && window.opener && window.opener.FnAddressDone) window.opener.FnAddressDone(xml);
    window.close();
}

// The grids (Grid, src/Framework/Controls.vb): a table of class "Grid" whose rows are the XML of the
// hidden input <grid>_GridXml (<ROWS><ROW><Field>..). Its add button btnAddToGRD<name> copies the row
// fields of its area (data-datasrc, else the element <name>, else the grid's section) into a new row,
// or into the row last clicked, which the click loads back into the fields; a row's Remove button
// moves the row into <grid>_DelRows. The fields of data-totalcolumns are summed into <grid>_TotXml and
// into the page's Tot<field>. A field's control is its prefix and the field (TTNGrWt: GrWt).
var rxGridPrefix = /^(D?)(TXT|TTN|TTC|TTD|CBO|MUL|LBL|VLB|HDN|CHK)/;

function FnGridField(el) { return rxGridPrefix.test(el.id) ? el.id.replace(rxGridPrefix, '$1') : ''; }

function FnGridDoc(grid, part) {
    return new DOMParser().parseFromString(FnEl(grid.id + '_' + part).value || '<ROWS/>', 'text/xml');
}

function FnGridRows(doc) { return Array.prototype.slice.call(doc.documentElement.children); }

// A cell's text (null when the row has none), or sets it when a value is given.
function FnGridCell(row, field, value) {
    for (var c = row.firstElementChild; c; c = c.nextElementSibling) if (c.nodeName == field) break;
    if (value === undefined) return c ? c.textContent : null;
    if (!c) c = row.appendChild(row.ownerDocument.createElement(field));
    c.textContent = value;
}

// The columns shown, [field, caption, width, align], from "Caption:width:align:field,..", else each
// field of the first row (null without a document); less the hidden ones.
function FnGridColumns(grid, doc) {
    var spec = grid.getAttribute('data-columns'), cols = [], first = doc && doc.documentElement.firstElementChild;
    if (spec) spec.split(',').forEach(function (s) { var a = s.split(':'); cols.push([a[3] || '', a[0], a[1] || '', a[2] || '']); });
    else if (!doc) return null;
    else for (var c = first && first.firstElementChild; c; c = c.nextElementSibling) cols.push([c.nodeName, c.nodeName, '', '']);
    var hidden = grid.getAttribute('data-hiddencolumns').split(',').map(function (h) { return h.replace(rxGridPrefix, '$1'); });
    return cols.filter(function (col) { return hidden.indexOf(col[0]) < 0; });
}

// The row fields of the grid's area: those its columns and hidden columns name, or all of them.
function FnGridFields(grid) {
    var src = grid.getAttribute('data-datasrc'), cols = FnGridColumns(grid, null);
    var area = (src && document.querySelector(src)) || FnEl(grid.id.replace(/^GRD/, '')) || grid.parentNode.closest('div[id]') || document.forms[0];
    var hidden = grid.getAttribute('data-hiddencolumns').split(','), list = area.querySelectorAll('input, select, textarea'), fields = [];
    for (var i = 0; i < list.length; i++) {
        var f = FnGridField(list[i]);
        if (!f || /^(button|submit|reset|image)$/.test(list[i].type)) continue;
        if (!cols || cols.some(function (col) { return col[0] == f; }) || hidden.indexOf(list[i].id) >= 0) fields.push(list[i]);
    }
    return fields;
}

function FnGridShow(grid) {
    var doc = FnGridDoc(grid, 'GridXml'), cols = FnGridColumns(grid, doc), off = grid.hasAttribute('disabled');
    while (grid.rows.length) grid.deleteRow(0);
    var head = grid.insertRow(-1);
    cols.concat([['', '', '', '']]).forEach(function (col) {
        var th = document.createElement('th');
        th.style.width = col[2];
        th.textContent = col[1];
        head.appendChild(th);
    });
    FnGridRows(doc).forEach(function (row, i) {
        var tr = grid.insertRow(-1), btn = document.createElement('input');
        tr.onclick = function () { FnGridSelect(grid, i); };
        cols.forEach(function (col) { var td = tr.insertCell(-1); td.align = col[3]; td.textContent = (col[0] && FnGridCell(row, col[0])) || ''; });
        btn.type = 'button';
        btn.value = 'Remove';
        btn.disabled = off;
        btn.onclick = function (e) { e.stopPropagation(); FnGridRemove(grid, i); };
        tr.insertCell(-1).appendChild(btn);
    });
}

// A click on a row loads it into the fields; the add button then changes that row.
function FnGridSelect(grid, i) {
    if (grid.hasAttribute('disabled')) return;
    var row = FnGridRows(FnGridDoc(grid, 'GridXml'))[i];
    FnGridFields(grid).forEach(function (el) {
        var value = FnGridCell(row, FnGridField(el)) || '';
        if (el.type == 'checkbox') el.checked = value == 'Y'; else el.value = value;
    });
    grid.selRow = i;
    for (var r = 1; r < grid.rows.length; r++) grid.rows[r].style.background = r == i + 1 ? '#ddd' : '';
}

function FnGridAdd(grid) {
    if (grid.hasAttribute('disabled')) return;
    var doc = FnGridDoc(grid, 'GridXml'), rows = FnGridRows(doc);
    var row = grid.selRow >= 0 ? rows[grid.selRow] : doc.documentElement.appendChild(doc.createElement(rows.length ? rows[0].nodeName : 'ROW'));
    FnGridFields(grid).forEach(function (el) {
        FnGridCell(row, FnGridField(el), el.type == 'checkbox' ? (el.checked ? 'Y' : 'N') : el.value);
        if (el.type == 'checkbox') el.checked = false; else if (el.tagName == 'SELECT') el.selectedIndex = 0; else el.value = '';
    });
    FnGridSave(grid, doc, null);
}

function FnGridRemove(grid, i) {
    if (grid.hasAttribute('disabled')) return;
    var doc = FnGridDoc(grid, 'GridXml'), row = FnGridRows(doc)[i], del = FnGridDoc(grid, 'DelRows');
    del.documentElement.appendChild(del.importNode(row, true));
    doc.documentElement.removeChild(row);
    FnGridSave(grid, doc, del);
}

// Keeps the rows, their count, the deleted rows and the totals in the grid's hidden inputs.
function FnGridSave(grid, doc, del) {
    var xs = new XMLSerializer(), rows = FnGridRows(doc), tot = grid.getAttribute('data-totalcolumns');
    FnEl(grid.id + '_GridXml').value = xs.serializeToString(doc);
    FnEl(grid.id + '_RecCnt').value = rows.length;
    if (del) FnEl(grid.id + '_DelRows').value = xs.serializeToString(del);
    if (tot) {
        var totDoc = new DOMParser().parseFromString('<TOTAL/>', 'text/xml');
        tot.split(',').forEach(function (id) {
            var f = id.replace(rxGridPrefix, '$1'), sum = 0, list = document.querySelectorAll('[id$="Tot' + f + '"]');
            rows.forEach(function (row) { sum += parseFloat(FnGridCell(row, f)) || 0; });
            sum = String(Math.round(sum * 1000) / 1000);
            FnGridCell(totDoc.documentElement, f, sum);
            for (var k = 0; k < list.length; k++) if (FnGridField(list[k]) == 'Tot' + f) list[k].value = sum;
        });
        FnEl(grid.id + '_TotXml').value = xs.serializeToString(totDoc);
    }
    grid.selRow = -1;
    FnGridShow(grid);
}

// Each grid shown with its row controls; an add button the server handles (it posts back) is left to it.
document.addEventListener('DOMContentLoaded', function () {
    var grids = document.querySelectorAll('table.Grid');
    for (var i = 0; i < grids.length; i++) (function (grid) {
        var btn = FnEl('btnAddToGRD' + grid.id.replace(/^GRD/, ''));
        if (btn && !btn.getAttribute('onclick')) btn.addEventListener('click', function () { FnGridAdd(grid); });
        grid.selRow = -1;
        FnGridShow(grid);
    })(grids[i]);
});
