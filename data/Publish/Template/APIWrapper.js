// SCORM 1.2 run-time: finds the API object the LMS offers in a parent or opener window and
// calls it. Every call returns "false" or "" when no LMS is there.
var apiHandle = null;

function findAPI(win) {
    var tries = 0;
    while (win.API == null && win.parent != null && win.parent != win && tries < 10) {
        tries++;
        win = win.parent;
    }
    return win.API;
}

function getAPIHandle() {
    if (apiHandle == null) {
        apiHandle = findAPI(window);
        if (apiHandle == null && window.opener != null) {
            apiHandle = findAPI(window.opener);
        }
    }
    return apiHandle;
}

function doLMSInitialize() {
    var api = getAPIHandle();
    return api == null ? "false" : api.LMSInitialize("").toString();
}

function doLMSFinish() {
    var api = getAPIHandle();
    return api == null ? "false" : api.LMSFinish("").toString();
}

function doLMSGetValue(name) {
    var api = getAPIHandle();
    return api == null ? "" : api.LMSGetValue(name).toString();
}

function doLMSSetValue(name, value) {
    var api = getAPIHandle();
    return api == null ? "false" : api.LMSSetValue(name, String(value)).toString();
}

function doLMSCommit() {
    var api = getAPIHandle();
    return api == null ? "false" : api.LMSCommit("").toString();
}
