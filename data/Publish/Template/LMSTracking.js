// Tracking data of an HTML5 interaction. The player keeps IMProgressStatus, IMScore,
// IMMaxScore and IMResult up to date. CalculateLMSData copies them into the raptivity_*
// variables that JavaScript tracking reads, and hands them to the LMS through PassVarToLMS
// when a SCORM or AICC script on the page defines it.
var IMProgressStatus = "not attempted";
var IMScore = 0;
var IMMinScore = 0;
var IMMaxScore = 0;
var IMResult = "";
var raptivity_score = 0;
var raptivity_completionStatus = "";
var raptivity_result = "";
var raptivity_maxscore = 0;

function CalculateLMSData() {
    raptivity_score = IMScore;
    raptivity_completionStatus = IMProgressStatus;
    raptivity_result = IMResult;
    raptivity_maxscore = IMMaxScore;
    if (typeof PassVarToLMS == "function") {
        PassVarToLMS(IMScore, IMMinScore, IMMaxScore, IMProgressStatus, 0, IMResult);
    }
}
