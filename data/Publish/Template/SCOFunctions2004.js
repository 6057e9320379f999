// SCORM 2004 session of one interaction: loadPage starts it, PassVarToLMS reports the
// interaction's score and status, unloadPage records the time spent and ends it. The
// interaction's status "passed" or "failed" is a success status; any other is a completion
// status.
var startDate = 0;
var exitPageStatus = false;

function loadPage() {
    doInitialize();
    if (doGetValue("cmi.completion_status") == "not attempted") {
        doSetValue("cmi.completion_status", "incomplete");
    }
    startDate = new Date().getTime();
    exitPageStatus = false;
}

function PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue, IMResult) {
    doSetValue("cmi.score.raw", Score);
    doSetValue("cmi.score.min", MinScore);
    doSetValue("cmi.score.max", MaxScore);
    if (Number(MaxScore) > 0) {
        doSetValue("cmi.score.scaled", Math.max(-1, Math.min(1, Number(Score) / Number(MaxScore))));
    }
    if (Status == "passed" || Status == "failed") {
        doSetValue("cmi.success_status", Status);
        doSetValue("cmi.completion_status", "completed");
    } else if (Status != "" && Status != "not attempted") {
        doSetValue("cmi.completion_status", Status);
    }
    doCommit();
}

function unloadPage() {
    if (exitPageStatus != true) {
        doSetValue("cmi.session_time", "PT" + Math.round((new Date().getTime() - startDate) / 1000) + "S");
        doTerminate();
        exitPageStatus = true;
    }
}
