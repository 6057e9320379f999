// SCORM 1.2 session of one interaction: loadPage starts it, PassVarToLMS reports the
// interaction's score and status, unloadPage records the time spent and ends it.
var startDate = 0;
var exitPageStatus = false;

function loadPage() {
    doLMSInitialize();
    if (doLMSGetValue("cmi.core.lesson_status") == "not attempted") {
        doLMSSetValue("cmi.core.lesson_status", "incomplete");
    }
    startDate = new Date().getTime();
    exitPageStatus = false;
}

// Session time as HHHH:MM:SS.
function computeTime() {
    var seconds = Math.round((new Date().getTime() - startDate) / 1000);
    var hours = Math.floor(seconds / 3600);
    var minutes = Math.floor((seconds % 3600) / 60);
    seconds = seconds % 60;
    var time = (hours < 10 ? "000" : hours < 100 ? "00" : hours < 1000 ? "0" : "") + hours + ":" +
        (minutes < 10 ? "0" : "") + minutes + ":" + (seconds < 10 ? "0" : "") + seconds;
    doLMSSetValue("cmi.core.session_time", time);
}

function PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue, IMResult) {
    doLMSSetValue("cmi.core.score.raw", Score);
    doLMSSetValue("cmi.core.score.min", MinScore);
    doLMSSetValue("cmi.core.score.max", MaxScore);
    if (Status != "" && Status != "not attempted") {
        doLMSSetValue("cmi.core.lesson_status", Status);
    }
    doLMSCommit();
}

function unloadPage() {
    if (exitPageStatus != true) {
        computeTime();
        doLMSFinish();
        exitPageStatus = true;
    }
}
