// SCORM 2004 run-time: finds the API_1484_11 object the LMS offers in a parent or opener
// window and calls it. Every call returns "false" or "" when no LMS is there.
var apiHandle = null;

function findAPI(win) {
    var tries = 0;
    while (win.API_1484_11 == null && win.parent != null && win.parent != win && tries < 10) {
        tries++;
        win = win.parent;
    }
    return win.API_1484_11;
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

function doInitialize() {
    var api = getAPIHandle();
    return api == null ? "false" : api.Initialize("").toString();
}

function doTerminate() {
    var api = getAPIHandle();
    return api == null ? "false" : api.Terminate("").toString();
}

function doGetValue(name) {
    var api = getAPIHandle();
    return api == null ? "" : api.GetValue(name).toString();
}

function doSetValue(name, value) {
    var api = getAPIHandle();
    return api == null ? "false" : api.SetValue(name, String(value)).toString();
}

function doCommit() {
    var api = getAPIHandle();
    return api == null ? "false" : api.Commit("").toString();
}
