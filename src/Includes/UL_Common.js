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
function FnDispMsg(xml, a2, a3, btnType, title, modal, yesText, noText, childMsg) {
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

// Browsers without showModalDialog: the dialog opens as a window, the call returns the old value,
// and the window's answer (FnAddressDone) replaces it in the hidden address field that holds it.
if (!window.showModalDialog) {
    window.showModalDialog = function (url, args) {
        window.dialogArgs = args;
        window.open(url, 'TTDialog', 'width=600,height=300');
        return { str: args.str };
    };
}

function FnAddressDone(str) {
    var old = window.dialogArgs.str, inputs = document.getElementsByTagName('input');
    for (var i = 0; i < inputs.length; i++)
        if (inputs[i].type == 'hidden' && /add/i.test(inputs[i].id) && inputs[i].value == old) inputs[i].value = str;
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
