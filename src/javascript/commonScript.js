// Helpers shared by the report pages' scripts.

// True when the field holds one or more e-mail addresses separated by ';' (the server splits
// the To and Cc fields there). An empty field is an error only when it is required.
function EmailValidation(control, required) {
    var value = control.value.replace(/^\s+|\s+$/g, "");
    if (value == "") {
        if (!required) {
            return true;
        }
        alert("Please enter an e-mail address.");
        control.focus();
        return false;
    }
    var addresses = value.split(";");
    for (var i = 0; i < addresses.length; i++) {
        var address = addresses[i].replace(/^\s+|\s+$/g, "");
        if (address == "" && i == addresses.length - 1) {
            continue;
        }
        if (!/^[^\s@;]+@[^\s@;]+\.[^\s@;]+$/.test(address)) {
            alert("Invalid e-mail address: " + address);
            control.focus();
            return false;
        }
    }
    return true;
}

// True when the field is not blank; otherwise alerts with the field's caption.
function checkBlank(control, caption) {
    if (control.value.replace(/^\s+|\s+$/g, "") == "") {
        alert(caption + " should not be blank.");
        control.focus();
        return false;
    }
    return true;
}

// The print image sits inside a link that calls window.print(); nothing more to do here.
function imgPrint_onclick() {
}
