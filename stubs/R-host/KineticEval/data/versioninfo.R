# Version of the KineticEval stand-in, read by the scripts as versioninfo[1,1].
versioninfo <- data.frame(version = "KineticEval stand-in 0.1", stringsAsFactors = FALSE)
