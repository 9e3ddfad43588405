# Stand-in for the R package KineticEval, which no registry serves. Written from the generated
# scripts' calls and the result viewer's parsers only: a weighted least-squares fit of the
# compartment model with optim and deSolve (observations with an NA residue or a weight that is
# not finite are left out), for MCMC a random-walk Metropolis chain started from that fit, and
# the report files (.kgo, .kgg) the viewer reads.

## The model as the script gives it: one list per compartment.
mkinmod.full <- function(..., inpartri = "default", outpartri = "default") {
  structure(list(compartments = list(...), inpartri = inpartri, outpartri = outpartri),
            class = "mkinmod.full")
}

kingui.control <- function(maxIter = 100, tolerance = 1e-6, odesolver = "lsoda")
  list(maxIter = maxIter, tolerance = tolerance, odesolver = odesolver)

MCMCcontrol <- function(niter = 50000, outputlength = 10000, burninlength = 10000)
  list(niter = niter, outputlength = outputlength, burninlength = burninlength)

## Parameters of each kinetic, in the order the scripts write them.
kinetic.parameters <- list(SFO = c("k", "M0"), DFOP = c("k1", "k2", "g", "M0"),
                           HS = c("k1", "k2", "tb", "M0"), FOMC = c("alpha", "beta", "M0"))

## One row per parameter: name, compartment, start value, fixed, bounds. Without a sink the
## last formation fraction is 1 minus the others, so it is fixed by the model ("KinGUII"); a
## compartment with neither sink nor metabolites keeps all it receives: its kinetic's parameters
## are fixed by the model, its rates at 0.
parameter.table <- function(model) {
  rows <- list()
  add <- function(name, cmp, spec, kinguii = FALSE)
    rows[[length(rows) + 1]] <<- data.frame(name = name, compartment = cmp,
      ini = as.numeric(spec$ini), fixed = kinguii || as.numeric(spec$fixed) == 1,
      lower = as.numeric(spec$lower), upper = as.numeric(spec$upper), kinguii = kinguii,
      stringsAsFactors = FALSE)
  for (cmp in names(model$compartments)) {
    x <- model$compartments[[cmp]]
    if (is.null(kinetic.parameters[[x$type]])) stop("Unknown kinetic '", x$type, "' for ", cmp)
    closed <- !isTRUE(x$sink) && length(x$to) == 0
    for (p in kinetic.parameters[[x$type]]) {
      spec <- x[[p]]
      if (closed && p %in% c("k", "k1", "k2", "alpha")) spec$ini <- 0
      add(paste0(p, "_", cmp), cmp, spec, closed && p != "M0")
    }
    for (i in seq_along(x$to)) {
      spec <- lapply(x$FF, function(v) v[i])
      add(paste0("f_", cmp, "_to_", x$to[i]), cmp, spec, !isTRUE(x$sink) && i == length(x$to))
    }
  }
  do.call(rbind, rows)
}

## Formation fractions of compartment cmp to its metabolites.
fractions <- function(x, cmp, p) {
  if (length(x$to) == 0) return(numeric(0))
  f <- p[paste0("f_", cmp, "_to_", x$to)]
  if (!isTRUE(x$sink)) f[length(f)] <- 1 - sum(f[-length(f)])
  f
}

## Rate of decline of a compartment at time t.
decline.rate <- function(type, p, cmp, t) {
  v <- function(name) p[[paste0(name, "_", cmp)]]
  switch(type,
    SFO = v("k"),
    DFOP = {
      a <- v("g") * exp(-v("k1") * t); b <- (1 - v("g")) * exp(-v("k2") * t)
      (v("k1") * a + v("k2") * b) / (a + b)
    },
    HS = if (t <= v("tb")) v("k1") else v("k2"),
    FOMC = v("alpha") / (v("beta") + t))
}

## Amounts of every compartment at the given times, one column per compartment.
predict.amounts <- function(model, p, times, solver = "lsoda") {
  cmps <- names(model$compartments)
  state <- sapply(cmps, function(cmp) p[[paste0("M0_", cmp)]])
  derivs <- function(t, y, parms) {
    d <- setNames(numeric(length(y)), cmps)
    for (cmp in cmps) {
      x <- model$compartments[[cmp]]
      out <- decline.rate(x$type, p, cmp, t) * y[[cmp]]
      d[[cmp]] <- d[[cmp]] - out
      f <- fractions(x, cmp, p)
      for (i in seq_along(x$to)) d[[x$to[i]]] <- d[[x$to[i]]] + f[[i]] * out
    }
    list(d)
  }
  grid <- sort(unique(c(0, times)))
  out <- ode(state, grid, derivs, NULL, method = solver)
  out[match(times, grid), cmps, drop = FALSE]
}

## Observations of all compartments: time, variable, observed, weight (NA kept).
observations <- function(model) {
  do.call(rbind, lapply(names(model$compartments), function(cmp) {
    x <- model$compartments[[cmp]]
    data.frame(time = x$time, variable = cmp, observed = as.numeric(x$residue),
               weight = as.numeric(x$weight), stringsAsFactors = FALSE)
  }))
}

predicted.for <- function(model, p, obs, solver) {
  amounts <- predict.amounts(model, p, sort(unique(obs$time)), solver)
  amounts[cbind(match(obs$time, sort(unique(obs$time))), match(obs$variable, colnames(amounts)))]
}

## Weighted least squares over the free parameters within their bounds (optim's L-BFGS-B).
## IRLS reweights each compartment by its residual variance until the parameters settle.
KinEval <- function(model, evalMethod = "IRLS", optimMethod = "LM", plotfit = FALSE,
                    plottitle = "", quiet = TRUE, ctr = kingui.control(),
                    irls.control = list(maxIter = 10, tolerance = 0.001),
                    MCMCoptions = MCMCcontrol()) {
  params <- parameter.table(model)
  free <- params$name[!params$fixed]
  p <- setNames(params$ini, params$name)
  obs <- observations(model)
  used <- !is.na(obs$observed) & is.finite(obs$weight)
  solver <- if (is.null(ctr$odesolver)) "lsoda" else ctr$odesolver
  lower <- params$lower[!params$fixed]; upper <- params$upper[!params$fixed]
  variance.weight <- setNames(rep(1, length(model$compartments)), names(model$compartments))

  ssr <- function(values, w = variance.weight) {
    q <- p; q[free] <- values
    pred <- tryCatch(predicted.for(model, q, obs, solver), error = function(e) NA)
    r <- (obs$observed - pred)[used]
    s <- sum(obs$weight[used] * w[obs$variable[used]] * r^2)
    if (is.finite(s)) s else 1e100
  }
  fit.once <- function(start) {
    optim(pmin(pmax(start, lower), upper), ssr, method = "L-BFGS-B", lower = lower, upper = upper,
          control = list(maxit = 10 * ctr$maxIter, factr = 1e7 * ctr$tolerance / 1e-6,
                         parscale = pmax(abs(start), 1e-3)))
  }
  result <- fit.once(p[free])
  if (evalMethod == "IRLS") {
    for (i in seq_len(irls.control$maxIter)) {
      q <- p; q[free] <- result$par
      r <- obs$observed - predicted.for(model, q, obs, solver)
      variance <- tapply(r[used]^2, obs$variable[used], mean)
      variance.weight[names(variance)] <- 1 / pmax(variance, 1e-10)
      previous <- result$par
      result <- fit.once(previous)
      if (max(abs(result$par - previous) / pmax(abs(previous), 1e-10)) < irls.control$tolerance) break
    }
  }
  p[free] <- result$par
  obs$predicted <- predicted.for(model, p, obs, solver)
  obs$residual <- obs$observed - obs$predicted
  n <- sum(used); df <- n - length(free)
  sigma2 <- result$value / df
  covariance <- tryCatch(2 * sigma2 * solve(optimHess(result$par, ssr)),
                         error = function(e) matrix(NA, length(free), length(free)))
  dimnames(covariance) <- list(free, free)
  loginfo("KinEval: %s fit of %d parameters to %d values, residual sum of squares %g",
          evalMethod, length(free), n, result$value)
  samples <- NULL
  if (evalMethod == "MCMC") {
    samples <- mcmc.chain(ssr, result$par, covariance, sigma2, lower, upper, MCMCoptions)
    loginfo("KinEval: MCMC chain of %d steps, %d samples kept", MCMCoptions$niter, nrow(samples))
  }
  structure(list(model = model, params = params, par = p, free = free, obs = obs, df = df,
                 sigma = sqrt(sigma2), covariance = covariance, evalMethod = evalMethod,
                 optimMethod = optimMethod, algorithm = "L-BFGS-B", solver = solver,
                 convergence = result$convergence, samples = samples), class = "KinEval")
}

## Random-walk Metropolis from the least-squares estimate: proposals from its covariance (a
## hundredth of each value where it has none), Gaussian likelihood of the weighted residuals,
## proposals outside the bounds refused. The first burninlength steps are dropped, then
## outputlength samples are kept at even steps.
mcmc.chain <- function(ssr, start, covariance, sigma2, lower, upper, options) {
  step <- tryCatch(chol(covariance), error = function(e) diag(pmax(abs(start), 1e-3) / 100, length(start)))
  chain <- matrix(start, options$niter, length(start), byrow = TRUE, dimnames = list(NULL, names(start)))
  current <- start; loglik <- -ssr(start) / (2 * sigma2)
  for (i in seq_len(options$niter)) {
    proposal <- current + drop(rnorm(length(start)) %*% step)
    if (all(proposal >= lower & proposal <= upper)) {
      proposed <- -ssr(proposal) / (2 * sigma2)
      if (log(runif(1)) < proposed - loglik) { current <- proposal; loglik <- proposed }
    }
    chain[i, ] <- current
  }
  after <- seq_len(options$niter)[-seq_len(options$burninlength)]
  if (length(after) == 0) stop("MCMC: burninlength ", options$burninlength, " leaves no samples of ", options$niter)
  chain[after[unique(round(seq(1, length(after), length.out = min(options$outputlength, length(after)))))], , drop = FALSE]
}

## Time at which a compartment declined to the fraction left of its amount.
disappearance.time <- function(type, p, cmp, left) {
  v <- function(name) p[[paste0(name, "_", cmp)]]
  switch(type,
    SFO = -log(left) / v("k"),
    DFOP = tryCatch(uniroot(function(t) v("g") * exp(-v("k1") * t) + (1 - v("g")) * exp(-v("k2") * t) - left,
                            c(0, 1e6))$root, error = function(e) Inf),
    HS = if (-log(left) / v("k1") <= v("tb")) -log(left) / v("k1") else v("tb") + (-log(left) - v("k1") * v("tb")) / v("k2"),
    FOMC = v("beta") * (left^(-1 / v("alpha")) - 1))
}

num <- function(x) as.character(signif(x, 6))

## Statistics of the fit of a set of observations with k optimised parameters.
fit.statistics <- function(o, k) {
  o <- o[!is.na(o$observed), ]
  ssr <- sum(o$residual^2); n <- nrow(o); df <- n - k
  err <- if (df > 0) 100 * sqrt(ssr / (mean(o$observed)^2 * qchisq(0.95, df))) else NaN
  c(err = err, k = k, df = df, sigma = sqrt(ssr / max(df, 1)), rmse = sqrt(ssr / n),
    ef = 1 - ssr / sum((o$observed - mean(o$observed))^2), r2 = cor(o$observed, o$predicted)^2)
}

## Writes <filename>.kgo (report) and <filename>.kgg (predicted curves) in the working directory.
KinReport <- function(model, fit, version = "", filename = "KinReport") {
  if (inherits(fit, "try-error")) stop("No fit to report: ", fit)
  p <- fit$par; params <- fit$params; free <- fit$free; cmps <- names(model$compartments)
  fixed <- params[params$fixed, ]; optimised <- params[!params$fixed, ]
  se <- sqrt(pmax(diag(fit$covariance), 0)); t <- qt(0.975, fit$df)
  line <- function(...) paste(..., sep = " ")
  out <- c("KineticEval stand-in report", paste("Version:", version), R.version.string,
           sprintf('[1] "%s"', fit$algorithm), paste("Method:", fit$evalMethod),
           paste("Optimisation method asked for:", fit$optimMethod), "##Comment:", '[1] ""', "")
  if (fit$evalMethod == "MCMC") out <- c(out, "Methods:MCMC", "")
  out <- c(out, "Equations:", sapply(cmps, function(cmp) {
    x <- model$compartments[[cmp]]
    inputs <- unlist(lapply(cmps, function(from) {
      y <- model$compartments[[from]]
      if (cmp %in% y$to) paste0(" + f_", from, "_to_", cmp, " * r_", from, "(t) * ", from)
    }))
    sprintf('[1] "d_%s/dt = %s - r_%s(t) * %s   (%s)"', cmp, paste(inputs, collapse = ""), cmp, cmp, x$type)
  }), "")
  out <- c(out, "Starting values for optimised parameters:", "name initial type lower upper",
           line(optimised$name, num(optimised$ini), "deparm", num(optimised$lower), num(optimised$upper)), "")
  out <- c(out, "Fixed parameter values:", "name value",
           if (nrow(fixed) > 0) paste0(line(fixed$name, num(p[fixed$name])), ifelse(fixed$kinguii, " KinGUII", "")), "")
  pval <- pt(p[free] / se, fit$df, lower.tail = FALSE)
  out <- c(out, "Optimised parameters:", "name Estimate Std.Error Lower Upper Pr(>t)",
           line(free, num(p[free]), num(se), num(p[free] - t * se), num(p[free] + t * se), num(pval)), "")
  out <- c(out, sprintf("Residual standard error: %s on %d degrees of freedom", num(fit$sigma), fit$df), "")
  ff <- unlist(lapply(cmps, function(cmp) {
    x <- model$compartments[[cmp]]; f <- fractions(x, cmp, p)
    se.f <- se[paste0("f_", cmp, "_to_", x$to)]
    c(if (length(f)) line(paste0(cmp, "_to_", x$to), num(f), num(ifelse(is.na(se.f), 0, se.f))),
      if (isTRUE(x$sink) && length(f)) line(paste0(cmp, "_to_sink"), num(1 - sum(f)), "0"))
  }))
  out <- c(out, "Estimated formation fractions:", "name ff std.err", ff, "")
  stats <- rbind(fit.statistics(fit$obs, length(free)),
                 t(sapply(cmps, function(cmp) fit.statistics(fit$obs[fit$obs$variable == cmp, ], sum(optimised$compartment == cmp)))))
  out <- c(out, "Chi2 error levels in percent:", "name err.min n.optim df",
           line(c("All data", cmps), num(stats[, "err"]), stats[, "k"], stats[, "df"]), "")
  dt <- sapply(cmps, function(cmp) {
    type <- model$compartments[[cmp]]$type
    line(cmp, num(disappearance.time(type, p, cmp, 0.5)), num(disappearance.time(type, p, cmp, 0.1)), type)
  })
  out <- c(out, "Estimated disappearance times:", "name DT50 DT90 Kinetic", dt, "")
  out <- c(out, "Additional Statistics:", "name sigma RMSE EF R2",
           line(c("All data", cmps), num(stats[, "sigma"]), num(stats[, "rmse"]), num(stats[, "ef"]), num(stats[, "r2"])), "")
  correlation <- suppressWarnings(fit$covariance / outer(se, se))
  out <- c(out, "Parameter correlation:", paste(free, collapse = " "),
           line(free, apply(matrix(num(correlation), nrow(correlation)), 1, paste, collapse = " ")), "")
  data <- fit$obs[, c("time", "variable", "observed", "predicted", "residual")]
  data$predicted <- signif(data$predicted, 6); data$residual <- signif(data$residual, 6)
  table <- utils::capture.output(print(data, row.names = FALSE, width = 200))
  writeLines(c(out, "Data:", table), paste0(filename, ".kgo"))

  times <- seq(0, max(fit$obs$time), length.out = 101)
  curves <- data.frame(time = times, predict.amounts(model, p, times, fit$solver), check.names = FALSE)
  utils::write.table(curves, paste0(filename, ".kgg"), sep = "\t", quote = TRUE)

  if (fit$evalMethod == "MCMC") mcmc.pictures(fit$samples, filename)
  loginfo("KinReport: %s.kgo and %s.kgg written", filename, filename)
  invisible(out)
}

## Density of each parameter and the parameter correlations, from the chain's samples.
mcmc.pictures <- function(samples, filename) {
  free <- colnames(samples)
  png(paste0(filename, ".Density.wmf"), width = 800, height = 600)
  par(mfrow = c(ceiling(length(free) / 2), 2))
  for (name in free) plot(density(samples[, name]), main = name, xlab = "", ylab = "density")
  dev.off()
  png(paste0(filename, ".Correlation.wmf"), width = 600, height = 600)
  correlation <- suppressWarnings(cor(samples))
  correlation[is.na(correlation)] <- 0
  image(seq_along(free), seq_along(free), correlation, zlim = c(-1, 1), axes = FALSE,
        xlab = "", ylab = "", main = "Parameter correlation")
  axis(1, seq_along(free), free); axis(2, seq_along(free), free)
  dev.off()
}
