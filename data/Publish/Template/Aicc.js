// AICC HACP communication of one interaction. The launch page AiccIndex.html is a frameset:
// topFrame (Top.html) holds the form frmAiccData, whose hidden fields hidAiccStatus and
// hidAiccScore the interaction fills, and posts GetParam on load and PutParam on unload to the
// LMS's aicc_url. The interaction's page includes this file too: PassVarToLMS fills the fields
// and unloadPage has the top frame post them.

// A launch parameter (aicc_sid, aicc_url) from the query of the launch page.
function AiccParam(name) {
    var pairs = top.location.search.substring(1).split("&");
    for (var i = 0; i < pairs.length; i++) {
        var pair = pairs[i].split("=");
        if (pair[0].toLowerCase() == name.toLowerCase()) {
            return decodeURIComponent((pair[1] || "").replace(/\+/g, " "));
        }
    }
    return "";
}

// Posts one HACP command through the form frmAiccPost of the top frame into its Track frame.
function AiccSend(command, data) {
    var topDoc = top.frames["topFrame"].document;
    var form = topDoc.forms["frmAiccPost"];
    if (AiccParam("aicc_url") == "") {
        return;
    }
    form.action = AiccParam("aicc_url");
    form.command.value = command;
    form.session_id.value = AiccParam("aicc_sid");
    form.aicc_data.value = data;
    form.submit();
}

function AiccPutParam() {
    var data = top.frames["topFrame"].document.forms["frmAiccData"];
    AiccSend("PutParam", "[Core]\r\nLesson_Status=" + data.hidAiccStatus.value + "\r\nScore=" + data.hidAiccScore.value + "\r\n");
}

function loadPage() {
}

function PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue, IMResult) {
    var data = top.frames["topFrame"].document.forms["frmAiccData"];
    data.hidAiccStatus.value = Status;
    data.hidAiccScore.value = Score;
}

function unloadPage() {
    AiccPutParam();
}
